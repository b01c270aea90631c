Partial Public MustInherit Class PupilActivityViewModel

#Region "Properties for Discount"

    Private _Discount_Label As String
    Public Overridable ReadOnly Property Discount_Label As String
        Get
            Return _Discount_Label
        End Get
    End Property

    Private _Discount_Visible As Boolean
    Public Overridable ReadOnly Property Discount_Visible As Boolean
        Get
            Return _Discount_Visible
        End Get
    End Property

    Private _Discount_ToolTip As String
    Public Overridable ReadOnly Property Discount_ToolTip As String
        Get
            Return _Discount_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for DiscountCodeID"

    Public Overridable Property DiscountCodeID As System.Nullable(Of System.Guid)

    Private _DiscountCodeID_IsChecked As Boolean
    Public Overridable Property DiscountCodeID_IsChecked As Boolean
        Get
            Return _DiscountCodeID_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _DiscountCodeID_IsChecked = value
        End Set
    End Property

    Private _DiscountCodeID_Label As String
    Public Overridable ReadOnly Property DiscountCodeID_Label As String
        Get
            Return _DiscountCodeID_Label
        End Get
    End Property

    Private _DiscountCodeID_Visible As Boolean
    Public Overridable ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Return _DiscountCodeID_Visible
        End Get
    End Property

    Private _DiscountCodeID_ToolTip As String
    Public Overridable ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Return _DiscountCodeID_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for VATCode"

    Public Overridable Property VATCode As System.Nullable(Of System.Guid)

    Private _VATCode_IsChecked As Boolean
    Public Overridable Property VATCode_IsChecked As Boolean
        Get
            Return _VATCode_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _VATCode_IsChecked = value
        End Set
    End Property

    Private _VATCode_Label As String
    Public Overridable ReadOnly Property VATCode_Label As String
        Get
            Return _VATCode_Label
        End Get
    End Property

    Private _VATCode_Visible As Boolean
    Public Overridable ReadOnly Property VATCode_Visible As Boolean
        Get
            Return _VATCode_Visible
        End Get
    End Property

    Private _VATCode_ToolTip As String
    Public Overridable ReadOnly Property VATCode_ToolTip As String
        Get
            Return _VATCode_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for InvoiceTransID"

    Public Overridable Property InvoiceTransID As System.Nullable(Of System.Guid) Implements IPupilActivityViewModel.InvoiceTransID

    Private _InvoiceTransID_IsChecked As Boolean
    Public Overridable Property InvoiceTransID_IsChecked As Boolean
        Get
            Return _InvoiceTransID_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _InvoiceTransID_IsChecked = value
        End Set
    End Property

    Private _InvoiceTransID_Label As String
    Public Overridable ReadOnly Property InvoiceTransID_Label As String
        Get
            Return _InvoiceTransID_Label
        End Get
    End Property

    Private _InvoiceTransID_Visible As Boolean
    Public Overridable ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Return _InvoiceTransID_Visible
        End Get
    End Property

    Private _InvoiceTransID_ToolTip As String
    Public Overridable ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Return _InvoiceTransID_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for Experience"

    Public Overridable Property Experience As String

    Private _Experience_Label As String
    Public Overridable ReadOnly Property Experience_Label As String
        Get
            Return _Experience_Label
        End Get
    End Property

    Private _Experience_Visible As Boolean
    Public Overridable ReadOnly Property Experience_Visible As Boolean
        Get
            Return _Experience_Visible
        End Get
    End Property

    Private _Experience_ToolTip As String
    Public Overridable ReadOnly Property Experience_ToolTip As String
        Get
            Return _Experience_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for FinishDate"

    Public Overridable Property FinishDate As System.Nullable(Of Date) Implements IPupilActivityViewModel.FinishDate

    Private _FinishDate_IsChecked As Boolean
    Public Overridable Property FinishDate_IsChecked As Boolean
        Get
            Return _FinishDate_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _FinishDate_IsChecked = value
        End Set
    End Property

    Private _FinishDate_Label As String
    Public Overridable ReadOnly Property FinishDate_Label As String
        Get
            Return _FinishDate_Label
        End Get
    End Property

    Private _FinishDate_Visible As Boolean
    Public Overridable ReadOnly Property FinishDate_Visible As Boolean
        Get
            Return _FinishDate_Visible
        End Get
    End Property

    Private _FinishDate_ToolTip As String
    Public Overridable ReadOnly Property FinishDate_ToolTip As String
        Get
            Return _FinishDate_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for InterestSource"

    Public Overridable Property InterestSource As System.Nullable(Of System.Guid)

    Private _InterestSource_IsChecked As Boolean
    Public Overridable Property InterestSource_IsChecked As Boolean
        Get
            Return _InterestSource_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _InterestSource_IsChecked = value
        End Set
    End Property

    Private _InterestSource_Label As String
    Public Overridable ReadOnly Property InterestSource_Label As String
        Get
            Return _InterestSource_Label
        End Get
    End Property

    Private _InterestSource_Visible As Boolean
    Public Overridable ReadOnly Property InterestSource_Visible As Boolean
        Get
            Return _InterestSource_Visible
        End Get
    End Property

    Private _InterestSource_ToolTip As String
    Public Overridable ReadOnly Property InterestSource_ToolTip As String
        Get
            Return _InterestSource_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for InviteDate"

    Public Overridable Property InviteDate As System.Nullable(Of Date)

    Private _InviteDate_IsChecked As Boolean
    Public Overridable Property InviteDate_IsChecked As Boolean
        Get
            Return _InviteDate_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _InviteDate_IsChecked = value
        End Set
    End Property

    Private _InviteDate_Label As String
    Public Overridable ReadOnly Property InviteDate_Label As String
        Get
            Return _InviteDate_Label
        End Get
    End Property

    Private _InviteDate_Visible As Boolean
    Public Overridable ReadOnly Property InviteDate_Visible As Boolean
        Get
            Return _InviteDate_Visible
        End Get
    End Property

    Private _InviteDate_ToolTip As String
    Public Overridable ReadOnly Property InviteDate_ToolTip As String
        Get
            Return _InviteDate_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for LeaveRequestNotificationDate"

    Public Overridable Property LeaveRequestNotificationDate As System.Nullable(Of Date)

    Private _LeaveRequestNotificationDate_IsChecked As Boolean
    Public Overridable Property LeaveRequestNotificationDate_IsChecked As Boolean
        Get
            Return _LeaveRequestNotificationDate_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _LeaveRequestNotificationDate_IsChecked = value
        End Set
    End Property

    Private _LeaveRequestNotificationDate_Label As String
    Public Overridable ReadOnly Property LeaveRequestNotificationDate_Label As String
        Get
            Return _LeaveRequestNotificationDate_Label
        End Get
    End Property

    Private _LeaveRequestNotificationDate_Visible As Boolean
    Public Overridable ReadOnly Property LeaveRequestNotificationDate_Visible As Boolean
        Get
            Return _LeaveRequestNotificationDate_Visible
        End Get
    End Property

    Private _LeaveRequestNotificationDate_ToolTip As String
    Public Overridable ReadOnly Property LeaveRequestNotificationDate_ToolTip As String
        Get
            Return _LeaveRequestNotificationDate_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for LeaveRequestDate"

    Public Overridable Property LeaveRequestDate As System.Nullable(Of Date) Implements IPupilActivityViewModel.LeaveRequestDate

    Private _LeaveRequestDate_IsChecked As Boolean
    Public Overridable Property LeaveRequestDate_IsChecked As Boolean
        Get
            Return _LeaveRequestDate_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _LeaveRequestDate_IsChecked = value
        End Set
    End Property

    Private _LeaveRequestDate_Label As String
    Public Overridable ReadOnly Property LeaveRequestDate_Label As String
        Get
            Return _LeaveRequestDate_Label
        End Get
    End Property

    Private _LeaveRequestDate_Visible As Boolean
    Public Overridable ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Return _LeaveRequestDate_Visible
        End Get
    End Property

    Private _LeaveRequestDate_ToolTip As String
    Public Overridable ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Return _LeaveRequestDate_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for LeaveRequestInfo"

    Public Overridable Property LeaveRequestInfo As String

    Private _LeaveRequestInfo_Label As String
    Public Overridable ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Return _LeaveRequestInfo_Label
        End Get
    End Property

    Private _LeaveRequestInfo_Visible As Boolean
    Public Overridable ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Return _LeaveRequestInfo_Visible
        End Get
    End Property

    Private _LeaveRequestInfo_ToolTip As String
    Public Overridable ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Return _LeaveRequestInfo_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for LeaveReasonInfo"

    Public Overridable Property LeaveReasonInfo As String Implements IPupilActivityViewModel.LeaveReasonInfo

    Private _LeaveReasonInfo_Label As String
    Public Overridable ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Return _LeaveReasonInfo_Label
        End Get
    End Property

    Private _LeaveReasonInfo_Visible As Boolean
    Public Overridable ReadOnly Property LeaveReasonInfo_Visible As Boolean
        Get
            Return _LeaveReasonInfo_Visible
        End Get
    End Property

    Private _LeaveReasonInfo_ToolTip As String
    Public Overridable ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Return _LeaveReasonInfo_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for LeaveReason"

    Public Overridable Property LeaveReason As System.Nullable(Of System.Guid)

    Private _LeaveReason_IsChecked As Boolean
    Public Overridable Property LeaveReason_IsChecked As Boolean
        Get
            Return _LeaveReason_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _LeaveReason_IsChecked = value
        End Set
    End Property

    Private _LeaveReason_Label As String
    Public Overridable ReadOnly Property LeaveReason_Label As String
        Get
            Return _LeaveReason_Label
        End Get
    End Property

    Private _LeaveReason_Visible As Boolean
    Public Overridable ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Return _LeaveReason_Visible
        End Get
    End Property

    Private _LeaveReason_ToolTip As String
    Public Overridable ReadOnly Property LeaveReason_ToolTip As String
        Get
            Return _LeaveReason_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for LeadDelegateQty"

    Public Overridable Property LeadDelegateQty As System.Int32

    Private _LeadDelegateQty_Label As String
    Public Overridable ReadOnly Property LeadDelegateQty_Label As String
        Get
            Return _LeadDelegateQty_Label
        End Get
    End Property

    Private _LeadDelegateQty_Visible As Boolean
    Public Overridable ReadOnly Property LeadDelegateQty_Visible As Boolean
        Get
            Return _LeadDelegateQty_Visible
        End Get
    End Property

    Private _LeadDelegateQty_ToolTip As String
    Public Overridable ReadOnly Property LeadDelegateQty_ToolTip As String
        Get
            Return _LeadDelegateQty_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for OfferDate"

    Public Overridable Property OfferDate As System.Nullable(Of Date)

    Private _OfferDate_IsChecked As Boolean
    Public Overridable Property OfferDate_IsChecked As Boolean
        Get
            Return _OfferDate_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _OfferDate_IsChecked = value
        End Set
    End Property

    Private _OfferDate_Label As String
    Public Overridable ReadOnly Property OfferDate_Label As String
        Get
            Return _OfferDate_Label
        End Get
    End Property

    Private _OfferDate_Visible As Boolean
    Public Overridable ReadOnly Property OfferDate_Visible As Boolean
        Get
            Return _OfferDate_Visible
        End Get
    End Property

    Private _OfferDate_ToolTip As String
    Public Overridable ReadOnly Property OfferDate_ToolTip As String
        Get
            Return _OfferDate_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for Notes"

    Public Overridable Property Notes As String

    Private _Notes_Label As String
    Public Overridable ReadOnly Property Notes_Label As String
        Get
            Return _Notes_Label
        End Get
    End Property

    Private _Notes_Visible As Boolean
    Public Overridable ReadOnly Property Notes_Visible As Boolean
        Get
            Return _Notes_Visible
        End Get
    End Property

    Private _Notes_ToolTip As String
    Public Overridable ReadOnly Property Notes_ToolTip As String
        Get
            Return _Notes_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for AcceptedDate"

    Public Overridable Property AcceptedDate As System.Nullable(Of Date)

    Private _AcceptedDate_IsChecked As Boolean
    Public Overridable Property AcceptedDate_IsChecked As Boolean
        Get
            Return _AcceptedDate_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _AcceptedDate_IsChecked = value
        End Set
    End Property

    Private _AcceptedDate_Label As String
    Public Overridable ReadOnly Property AcceptedDate_Label As String
        Get
            Return _AcceptedDate_Label
        End Get
    End Property

    Private _AcceptedDate_Visible As Boolean
    Public Overridable ReadOnly Property AcceptedDate_Visible As Boolean
        Get
            Return _AcceptedDate_Visible
        End Get
    End Property

    Private _AcceptedDate_ToolTip As String
    Public Overridable ReadOnly Property AcceptedDate_ToolTip As String
        Get
            Return _AcceptedDate_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for TransferedFrom"

    Public Overridable Property TransferedFrom As System.Nullable(Of System.Guid)

    Private _TransferedFrom_IsChecked As Boolean
    Public Overridable Property TransferedFrom_IsChecked As Boolean
        Get
            Return _TransferedFrom_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _TransferedFrom_IsChecked = value
        End Set
    End Property

    Private _TransferedFrom_Label As String
    Public Overridable ReadOnly Property TransferedFrom_Label As String
        Get
            Return _TransferedFrom_Label
        End Get
    End Property

    Private _TransferedFrom_Visible As Boolean
    Public Overridable ReadOnly Property TransferedFrom_Visible As Boolean
        Get
            Return _TransferedFrom_Visible
        End Get
    End Property

    Private _TransferedFrom_ToolTip As String
    Public Overridable ReadOnly Property TransferedFrom_ToolTip As String
        Get
            Return _TransferedFrom_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for ProgressedFrom"

    Public Overridable Property ProgressedFrom As System.Nullable(Of System.Guid)

    Private _ProgressedFrom_IsChecked As Boolean
    Public Overridable Property ProgressedFrom_IsChecked As Boolean
        Get
            Return _ProgressedFrom_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _ProgressedFrom_IsChecked = value
        End Set
    End Property

    Private _ProgressedFrom_Label As String
    Public Overridable ReadOnly Property ProgressedFrom_Label As String
        Get
            Return _ProgressedFrom_Label
        End Get
    End Property

    Private _ProgressedFrom_Visible As Boolean
    Public Overridable ReadOnly Property ProgressedFrom_Visible As Boolean
        Get
            Return _ProgressedFrom_Visible
        End Get
    End Property

    Private _ProgressedFrom_ToolTip As String
    Public Overridable ReadOnly Property ProgressedFrom_ToolTip As String
        Get
            Return _ProgressedFrom_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for PupilID"

    Public Overridable Property PupilID As System.Nullable(Of System.Guid) Implements IPupilActivityViewModel.PupilID

    Private _PupilID_IsChecked As Boolean
    Public Overridable Property PupilID_IsChecked As Boolean
        Get
            Return _PupilID_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _PupilID_IsChecked = value
        End Set
    End Property

    Private _PupilID_Label As String
    Public Overridable ReadOnly Property PupilID_Label As String
        Get
            Return _PupilID_Label
        End Get
    End Property

    Private _PupilID_Visible As Boolean
    Public Overridable ReadOnly Property PupilID_Visible As Boolean
        Get
            Return _PupilID_Visible
        End Get
    End Property

    Private _PupilID_ToolTip As String
    Public Overridable ReadOnly Property PupilID_ToolTip As String
        Get
            Return _PupilID_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for TeacherID"

    Public Overridable Property TeacherID As System.Nullable(Of System.Guid)

    Private _TeacherID_IsChecked As Boolean
    Public Overridable Property TeacherID_IsChecked As Boolean
        Get
            Return _TeacherID_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _TeacherID_IsChecked = value
        End Set
    End Property

    Private _TeacherID_Label As String
    Public Overridable ReadOnly Property TeacherID_Label As String
        Get
            Return _TeacherID_Label
        End Get
    End Property

    Private _TeacherID_Visible As Boolean
    Public Overridable ReadOnly Property TeacherID_Visible As Boolean
        Get
            Return _TeacherID_Visible
        End Get
    End Property

    Private _TeacherID_ToolTip As String
    Public Overridable ReadOnly Property TeacherID_ToolTip As String
        Get
            Return _TeacherID_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for SchoolID"

    Private _SchoolID As System.Nullable(Of System.Guid)
    Public Overridable Property SchoolID As System.Nullable(Of System.Guid) Implements IPupilActivityViewModel.SchoolID
        Get
            Return _SchoolID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            _SchoolID = value
        End Set
    End Property

    Private _SchoolID_IsChecked As Boolean
    Public Overridable Property SchoolID_IsChecked As Boolean
        Get
            Return _SchoolID_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _SchoolID_IsChecked = value
        End Set
    End Property

    Private _SchoolID_Label As String
    Public Overridable ReadOnly Property SchoolID_Label As String
        Get
            Return _SchoolID_Label
        End Get
    End Property

    Private _SchoolID_Visible As Boolean
    Public Overridable ReadOnly Property SchoolID_Visible As Boolean
        Get
            Return _SchoolID_Visible
        End Get
    End Property

    Private _SchoolID_ToolTip As String
    Public Overridable ReadOnly Property SchoolID_ToolTip As String
        Get
            Return _SchoolID_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for CentreID"

    Private _CentreID As System.Nullable(Of System.Guid)
    Public Overridable Property CentreID As System.Nullable(Of System.Guid) Implements IPupilActivityViewModel.CentreID
        Get
            Return _CentreID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            _CentreID = value
        End Set
    End Property

    Private _CentreID_IsChecked As Boolean
    Public Overridable Property CentreID_IsChecked As Boolean
        Get
            Return _CentreID_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _CentreID_IsChecked = value
        End Set
    End Property

    Private _CentreID_Label As String
    Public Overridable ReadOnly Property CentreID_Label As String
        Get
            Return _CentreID_Label
        End Get
    End Property

    Private _CentreID_Visible As Boolean
    Public Overridable ReadOnly Property CentreID_Visible As Boolean
        Get
            Return _CentreID_Visible
        End Get
    End Property

    Private _CentreID_ToolTip As String
    Public Overridable ReadOnly Property CentreID_ToolTip As String
        Get
            Return _CentreID_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for Reason"

    Public Overridable Property Reason As String

    Private _Reason_Label As String
    Public Overridable ReadOnly Property Reason_Label As String
        Get
            Return _Reason_Label
        End Get
    End Property

    Private _Reason_Visible As Boolean
    Public Overridable ReadOnly Property Reason_Visible As Boolean
        Get
            Return _Reason_Visible
        End Get
    End Property

    Private _Reason_ToolTip As String
    Public Overridable ReadOnly Property Reason_ToolTip As String
        Get
            Return _Reason_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for Status"

    Public Overridable Property Status As String Implements IPupilActivityViewModel.Status

    Private _Status_Label As String
    Public Overridable ReadOnly Property Status_Label As String
        Get
            Return _Status_Label
        End Get
    End Property

    Private _Status_Visible As Boolean
    Public Overridable ReadOnly Property Status_Visible As Boolean
        Get
            Return _Status_Visible
        End Get
    End Property

    Private _Status_ToolTip As String
    Public Overridable ReadOnly Property Status_ToolTip As String
        Get
            Return _Status_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for StartDate"

    Private _StartDate_IsChecked As Boolean
    Public Overridable Property StartDate_IsChecked As Boolean
        Get
            Return _StartDate_IsChecked
        End Get
        Set(ByVal value As Boolean)
            _StartDate_IsChecked = value
        End Set
    End Property

    Private _StartDate_Label As String
    Public Overridable ReadOnly Property StartDate_Label As String
        Get
            Return _StartDate_Label
        End Get
    End Property

    Private _StartDate_Visible As Boolean
    Public Overridable ReadOnly Property StartDate_Visible As Boolean
        Get
            Return _StartDate_Visible
        End Get
    End Property

    Private _StartDate_ToolTip As String
    Public Overridable ReadOnly Property StartDate_ToolTip As String
        Get
            Return _StartDate_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for Tags"

    Public Overridable Property Tags As String

    Private _Tags_Label As String
    Public Overridable ReadOnly Property Tags_Label As String
        Get
            Return _Tags_Label
        End Get
    End Property

    Private _Tags_Visible As Boolean
    Public Overridable ReadOnly Property Tags_Visible As Boolean
        Get
            Return _Tags_Visible
        End Get
    End Property

    Private _Tags_ToolTip As String
    Public Overridable ReadOnly Property Tags_ToolTip As String
        Get
            Return _Tags_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for Narrative"

    Public Overridable Property Narrative As String Implements IPupilActivityViewModel.Narrative

    Private _Narrative_Label As String
    Public Overridable ReadOnly Property Narrative_Label As String
        Get
            Return _Narrative_Label
        End Get
    End Property

    Private _Narrative_Visible As Boolean
    Public Overridable ReadOnly Property Narrative_Visible As Boolean
        Get
            Return _Narrative_Visible
        End Get
    End Property

    Private _Narrative_ToolTip As String
    Public Overridable ReadOnly Property Narrative_ToolTip As String
        Get
            Return _Narrative_ToolTip
        End Get
    End Property

#End Region

#Region "Properties for Term1InvoiceLineID"


#End Region

End Class
