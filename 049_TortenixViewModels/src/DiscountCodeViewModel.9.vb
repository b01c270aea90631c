' Exposes read-only fields of the event linked to a discount code through the EventID_EventLK
' lookup, so a record card can bind each one with a value, a caption and a visibility flag. Every
' value getter reads from EventID_EventLK and falls back to a default when no lookup is loaded.
' Each _Label getter asks UserGetLabelDsc before falling back to EnsembleViewModel.GetTextString.
' Each _Visible getter asks UserCodeCheckVisibility and then ViewMode. The helper overrides lower
' in the class decide those answers from ServiceType_IsChecked, ServiceType_ServiceTypeCategory
' and DiscountCodeType. PropertyModified raises change notices for the visibility flags that
' depend on the service type.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Partial Public Class DiscountCodeViewModel
    Inherits RecordCardBaseViewModel(Of DiscountCodeModel)

#Region " Event Lookup Properties "
    ''' <summary>
    ''' Every _Visible getter below follows one pattern. Hidden gives False and AlwaysVisible gives
    ''' True. Visible gives True when editing, but in View mode it hides a field that has no value,
    ''' so a read-only card shows no empty captions. Any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Visible As Boolean
        Get
            ' With the override in this class, "EventID_EventStatus" matches none of its cases and
            ' gets Visible. The result then turns only on ViewMode and on whether the status holds
            ' text.
            Select Case UserCodeCheckVisibility("EventID_EventStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing a string with "" is also true when the string
                        ' is Nothing, so a missing lookup hides the field as well.
                        If EventID_EventStatus = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid getters such as this one pass on Nothing when EventID_EventLK is Nothing,
    ''' because the null-conditional ?. stops the member access.
    ''' </summary>
    <VSEditor("tblEvent", "ActivityCancelReason")>
    Public ReadOnly Property EventID_ActivityCancelReason As Guid?
        Get
            ' The design-mode check comes first, so a designer never reads EventID_EventLK and
            ' always gets a fixed Guid.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return EventID_EventLK?.ActivityCancelReason
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup order: UserGetLabelDsc gets the first chance and fills value ByRef. Only when
    ''' it returns False is the text taken from EnsembleViewModel.GetTextString, using the bare
    ''' column name and an English default.
    ''' </summary>
    Public ReadOnly Property EventID_ActivityCancelReason_Label As String
        Get
            Dim value As String = ""
            ' The override in this class answers only "DiscountCodeDsc", so this key always
            ' reaches the GetTextString fallback.
            If Not UserGetLabelDsc("EventID_ActivityCancelReason", value) Then value = EnsembleViewModel.GetTextString("ActivityCancelReason", "Activity Cancel Reason")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' With a nullable Guid, View mode hides the field through HasValue instead of a string or date
    ''' check.
    ''' </summary>
    Public ReadOnly Property EventID_ActivityCancelReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is False both when the lookup is missing and when the event
                        ' holds no reason, so the two cases can't be told apart here.
                        If Not EventID_ActivityCancelReason.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEvent", "CreatedBy")>
    Public ReadOnly Property EventID_CreatedBy As Guid?
        Get
            ' Same design-mode short-circuit as the other Guid getters, which keeps
            ' EventID_EventLK untouched.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return EventID_EventLK?.CreatedBy
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the "CreatedBy" text key when UserGetLabelDsc doesn't supply a caption.
    ''' </summary>
    Public ReadOnly Property EventID_CreatedBy_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_CreatedBy", value) Then value = EnsembleViewModel.GetTextString("CreatedBy", "Created By")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' In View mode this is hidden when EventID_CreatedBy has no value, and shown in every other
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property EventID_CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not EventID_CreatedBy.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEvent", "ApprovedBy")>
    Public ReadOnly Property EventID_ApprovedBy As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when there is no lookup, which the matching _Visible getter treats as "no
            ' value" in View mode.
            Return EventID_EventLK?.ApprovedBy
        End Get
    End Property
    Public ReadOnly Property EventID_ApprovedBy_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_ApprovedBy", value) Then value = EnsembleViewModel.GetTextString("ApprovedBy", "Approved By")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same visibility rule as EventID_CreatedBy, keyed by "EventID_ApprovedBy".
    ''' </summary>
    Public ReadOnly Property EventID_ApprovedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ApprovedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not EventID_ApprovedBy.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Guid? getters above, this type isn't nullable, so a missing lookup must map to a
    ''' concrete value.
    ''' </summary>
    <VSEditor("tblEvent", "VATCode")>
    Public ReadOnly Property EventID_VATCode As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKEventViewModel = EventID_EventLK
            ' Return Nothing on a non-nullable Guid yields the structure's default value, not a
            ' null reference.
            If lk Is Nothing Then Return Nothing
            Return lk.VATCode
        End Get
    End Property
    Public ReadOnly Property EventID_VATCode_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_VATCode", value) Then value = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' No empty-value check applies here, so in Visible mode the field shows in View mode and every
    ''' other mode alike.
    ''' </summary>
    Public ReadOnly Property EventID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ' Both branches return True, so ViewMode doesn't change the result for this
                    ' field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean lookup fields read the lookup into a local once and return False when there is none.
    ''' A missing event therefore looks the same as a False flag.
    ''' </summary>
    <VSEditor("tblEvent", "ApplicantsRequireApproval")>
    Public ReadOnly Property EventID_ApplicantsRequireApproval As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then Return False
            Return lk.ApplicantsRequireApproval
        End Get
    End Property
    Public ReadOnly Property EventID_ApplicantsRequireApproval_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_ApplicantsRequireApproval", value) Then value = EnsembleViewModel.GetTextString("ApplicantsRequireApproval", "Applicants Require Approval")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Checkbox-style fields have no empty state, so in Visible mode they show in every view mode.
    ''' </summary>
    Public ReadOnly Property EventID_ApplicantsRequireApproval_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ApplicantsRequireApproval")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as EventID_ApplicantsRequireApproval: a fixed False in design mode and False
    ''' without a lookup.
    ''' </summary>
    <VSEditor("tblEvent", "EvidenceRequired")>
    Public ReadOnly Property EventID_EvidenceRequired As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then Return False
            Return lk.EvidenceRequired
        End Get
    End Property
    Public ReadOnly Property EventID_EvidenceRequired_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_EvidenceRequired", value) Then value = EnsembleViewModel.GetTextString("EvidenceRequired", "Evidence Required")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Shown under the same rule as the other Boolean fields, whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEvent", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_EvidenceDsc As String
        Get
            ' The design-mode text is fixed, so a designer can show something in a multi-line
            ' editor without any data.
            If Bootstrapper.isDesignMode Then Return "(EvidenceDsc Value)"
            ' Nothing when there is no lookup, which the "" test in EventID_EvidenceDsc_Visible
            ' also treats as empty.
            Return EventID_EventLK?.EvidenceDsc
        End Get
    End Property
    Public ReadOnly Property EventID_EvidenceDsc_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_EvidenceDsc", value) Then value = EnsembleViewModel.GetTextString("EvidenceDsc", "Evidence")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Text field rule: in View mode it is hidden when the evidence text is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Uses the VB string equality, so Nothing and "" both hide the field.
                        If EventID_EvidenceDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEvent", "PrimaryTeacherID")>
    Public ReadOnly Property EventID_PrimaryTeacherID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when there is no lookup, via ?.
            Return EventID_EventLK?.PrimaryTeacherID
        End Get
    End Property
    Public ReadOnly Property EventID_PrimaryTeacherID_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_PrimaryTeacherID", value) Then value = EnsembleViewModel.GetTextString("PrimaryTeacherID", "Primary Teacher ID")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode when no teacher is set, through HasValue.
    ''' </summary>
    Public ReadOnly Property EventID_PrimaryTeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_PrimaryTeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not EventID_PrimaryTeacherID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date fields can't be Nothing, so Date.MinValue marks "no lookup". The _Visible getter tests
    ''' for exactly that value.
    ''' </summary>
    <VSEditor("tblEvent", "OpenDate")>
    Public ReadOnly Property EventID_OpenDate As Date
        Get
            ' CDate parses this string with the current culture's rules, including the month name.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim lk As LKEventViewModel = EventID_EventLK
            ' Returning Date.MinValue here is what lets EventID_OpenDate_Visible hide the field in
            ' View mode when no event is loaded.
            If lk Is Nothing Then Return Date.MinValue
            Return lk.OpenDate
        End Get
    End Property
    ''' <summary>
    ''' The display text comes from UserGetFormattedValue first. That override handles only
    ''' "DiscountCodeValue", so this field always falls back to the "dd-MMM-yy" pattern.
    ''' </summary>
    Public ReadOnly Property EventID_OpenDate_Formatted As String
        Get
            Dim value As String = ""
            ' The pattern gives a two-digit day, an abbreviated month name and a two-digit year
            ' joined by hyphens. The month name comes from CurrentUICulture rather than
            ' CurrentCulture. A missing lookup still formats Date.MinValue, because this getter
            ' doesn't check visibility.
            If Not UserGetFormattedValue("EventID_OpenDate", value) Then value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_OpenDate)
            Return value
        End Get
    End Property
    Public ReadOnly Property EventID_OpenDate_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_OpenDate", value) Then value = EnsembleViewModel.GetTextString("OpenDate", "Open Date")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' In View mode this is hidden only when the date equals Date.MinValue, which the getter
    ''' returns when there is no lookup.
    ''' </summary>
    Public ReadOnly Property EventID_OpenDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A real event date is never Date.MinValue in practice, so this test
                        ' separates "no event" from "has a date".
                        If EventID_OpenDate = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEvent", "CloseDate")>
    Public ReadOnly Property EventID_CloseDate As Date
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim lk As LKEventViewModel = EventID_EventLK
            ' Same Date.MinValue marker as EventID_OpenDate, which EventID_CloseDate_Visible
            ' relies on.
            If lk Is Nothing Then Return Date.MinValue
            Return lk.CloseDate
        End Get
    End Property
    Public ReadOnly Property EventID_CloseDate_Formatted As String
        Get
            Dim value As String = ""
            ' Same fallback format and culture as EventID_OpenDate_Formatted.
            If Not UserGetFormattedValue("EventID_CloseDate", value) Then value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_CloseDate)
            Return value
        End Get
    End Property
    Public ReadOnly Property EventID_CloseDate_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_CloseDate", value) Then value = EnsembleViewModel.GetTextString("CloseDate", "Close Date")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode only for the Date.MinValue marker.
    ''' </summary>
    Public ReadOnly Property EventID_CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If EventID_CloseDate = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean lookup field: False in design mode and False without a lookup.
    ''' </summary>
    <VSEditor("tblEvent", "OfferInstallments")>
    Public ReadOnly Property EventID_OfferInstallments As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then Return False
            Return lk.OfferInstallments
        End Get
    End Property
    Public ReadOnly Property EventID_OfferInstallments_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_OfferInstallments", value) Then value = EnsembleViewModel.GetTextString("OfferInstallments", "Offer Installments")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Always shown in Visible mode, like the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property EventID_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEvent", "PaymentDueBy")>
    Public ReadOnly Property EventID_PaymentDueBy As Date
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim lk As LKEventViewModel = EventID_EventLK
            ' The Date.MinValue marker again, checked by EventID_PaymentDueBy_Visible.
            If lk Is Nothing Then Return Date.MinValue
            Return lk.PaymentDueBy
        End Get
    End Property
    Public ReadOnly Property EventID_PaymentDueBy_Formatted As String
        Get
            Dim value As String = ""
            ' Formatted with "dd-MMM-yy" under CurrentUICulture unless UserGetFormattedValue
            ' supplies text.
            If Not UserGetFormattedValue("EventID_PaymentDueBy", value) Then value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_PaymentDueBy)
            Return value
        End Get
    End Property
    Public ReadOnly Property EventID_PaymentDueBy_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_PaymentDueBy", value) Then value = EnsembleViewModel.GetTextString("PaymentDueBy", "Payment Due By")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode only when the due date equals Date.MinValue.
    ''' </summary>
    Public ReadOnly Property EventID_PaymentDueBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If EventID_PaymentDueBy = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean lookup pattern, defaulting to False.
    ''' </summary>
    <VSEditor("tblEvent", "RequestExperience")>
    Public ReadOnly Property EventID_RequestExperience As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then Return False
            Return lk.RequestExperience
        End Get
    End Property
    Public ReadOnly Property EventID_RequestExperience_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_RequestExperience", value) Then value = EnsembleViewModel.GetTextString("RequestExperience", "Request Experience")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode while the check reports Visible.
    ''' </summary>
    Public ReadOnly Property EventID_RequestExperience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean lookup pattern, defaulting to False.
    ''' </summary>
    <VSEditor("tblEvent", "RequestReason")>
    Public ReadOnly Property EventID_RequestReason As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then Return False
            Return lk.RequestReason
        End Get
    End Property
    Public ReadOnly Property EventID_RequestReason_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_RequestReason", value) Then value = EnsembleViewModel.GetTextString("RequestReason", "Request Reason")
            Return value
        End Get
    End Property
    Public ReadOnly Property EventID_RequestReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean lookup pattern. It only relays the event's ImageExists flag and doesn't inspect
    ''' any image.
    ''' </summary>
    <VSEditor("tblEvent", "ImageExists")>
    Public ReadOnly Property EventID_ImageExists As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then Return False
            Return lk.ImageExists
        End Get
    End Property
    Public ReadOnly Property EventID_ImageExists_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_ImageExists", value) Then value = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
            Return value
        End Get
    End Property
    Public ReadOnly Property EventID_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean lookup pattern, defaulting to False when there is no event.
    ''' </summary>
    <VSEditor("tblEvent", "Archive")>
    Public ReadOnly Property EventID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk As LKEventViewModel = EventID_EventLK
            If lk Is Nothing Then Return False
            Return lk.Archive
        End Get
    End Property
    Public ReadOnly Property EventID_Archive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EventID_Archive", value) Then value = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode while the check reports Visible.
    ''' </summary>
    Public ReadOnly Property EventID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " Helper Functions "
    ''' <summary>
    ''' Builds a new view model on every Get. It wires a new DiscountCodeModel as ItemModel and a
    ''' new LKDiscountCodeViewModel, holding its own new LKDiscountCodeModel, as LKViewModel.
    ''' Bindings that go through either object then find a non-null target.
    ''' </summary>
    Shared ReadOnly Property DiscountCodeViewModel_DesignMode() As DiscountCodeViewModel
        Get
            Dim vm As New DiscountCodeViewModel

            Dim itemModel As New DiscountCodeModel
            vm.ItemModel = itemModel

            Dim itemLkModel As New LKDiscountCodeModel
            Dim itemLk As New LKDiscountCodeViewModel
            ' The lookup view model gets its model before being attached, so vm.LKViewModel is
            ' complete as soon as it is assigned.
            itemLk.LKDiscountCodeModel = itemLkModel

            vm.LKViewModel = itemLk

            Return vm
        End Get
    End Property
    ''' <summary>
    ''' The base call runs first, so its change tracking and notice for PropertyName happen before
    ''' the dependent visibility notices below.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        Select Case PropertyName
            ' Visibility of the activity, plan, audition, exam and event fields depends on whether
            ' a service type is checked, so every such flag must be re-read when the check
            ' changes.
            Case "ServiceType_IsChecked"
                RaisePropertyChanged("ActivitySection_Visible")
                RaisePropertyChanged("ActivityLevel_Visible")
                RaisePropertyChanged("ActivityPlan_Visible")
                RaisePropertyChanged("Audition_Visible")
                RaisePropertyChanged("ExamSession_Visible")
                RaisePropertyChanged("EventID_Visible")

            ' A change of service type can switch the category but not the checked state.
            ' ActivitySection_Visible and ActivityLevel_Visible depend only on the checked state,
            ' so they are left out here.
            Case "ServiceType"
                RaisePropertyChanged("ActivityPlan_Visible")
                RaisePropertyChanged("Audition_Visible")
                RaisePropertyChanged("ExamSession_Visible")
                RaisePropertyChanged("EventID_Visible")
        End Select
    End Sub
    ''' <summary>
    ''' Rules for the section fields that hang on the service type. Section and level need only
    ''' ServiceType_IsChecked. Plan, event, audition and exam also need the matching
    ''' ServiceType_ServiceTypeCategory. For example, a checked service of category Events gives
    ''' Visible for "EventID" and Hidden for "ActivityPlan".
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            ' A single line If...Then...Else returns from both arms, so this case never falls
            ' through to the final Return.
            Case "ActivitySection", "ActivityLevel"
                If ServiceType_IsChecked Then Return TortenixCoreEnums.CheckVisibilityEnum.Visible Else Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
            Case "ActivityPlan"
                ' Two gates: with nothing checked the category isn't consulted at all, so a stale
                ' category can't show the plan.
                If ServiceType_IsChecked Then
                    If ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.SchoolDirectTuition Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    End If
                Else : Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If
            ' This decides only "EventID" itself. Names such as "EventID_CreatedBy" don't match it
            ' and fall to the final Visible.
            Case "EventID"
                If ServiceType_IsChecked Then
                    If ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.Events Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    End If
                Else : Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If

            ' Same two-gate rule, keyed to the Auditions category.
            Case "Audition"
                If ServiceType_IsChecked Then
                    If ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.Auditions Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    End If
                Else : Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If

            ' Same two-gate rule, keyed to the ExamsSessions category.
            Case "ExamSession"
                If ServiceType_IsChecked Then
                    If ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.ExamsSessions Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    End If
                Else : Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If

        End Select

        ' Any name not listed, including every "EventID_..." field above, gets Visible. What a
        ' user sees then depends on ViewMode and on the field's value.
        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
    End Function
    ''' <summary>
    ''' Returning True means FormattedValue has been filled and callers skip their own fallback
    ''' text. Returning False leaves FormattedValue as the caller passed it.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "DiscountCodeDsc"
                ' The caption comes from Language.GetLanguageString, with an English default
                ' passed along.
                FormattedValue = Language.GetLanguageString("DiscountCodeDsc", "Discount Code Desc")
                Return True
        End Select
        ' Every other name reports no override, so the _Label getters use
        ' EnsembleViewModel.GetTextString.
        Return False
    End Function
    ''' <summary>
    ''' Only "DiscountCodeValue" gets custom text here. Every other name returns False, and its
    ''' caller applies its own format.
    ''' </summary>
    Public Overrides Function UserGetFormattedValue(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "DiscountCodeValue"
                ' DiscountCodeType decides whether the value reads as a percentage or as money.
                Select Case DiscountCodeType
                    Case "P"
                        ' "##.00" makes integer digits optional and always prints two decimals
                        ' with a literal % after. For example, 12.5 gives "12.50%" and 0.5 gives
                        ' ".50%". The current culture sets the decimal separator.
                        FormattedValue = String.Format("{0:##.00}%", DiscountCodeValue)
                    Case Else
                        ' Any type other than "P", including Nothing, is shown with the current
                        ' culture's currency format. For example, 12.5 reads "$12.50" under an
                        ' en-US culture.
                        FormattedValue = String.Format("{0:c}", DiscountCodeValue)
                End Select
                ' True is returned for both branches, so a caller never applies its own format to
                ' DiscountCodeValue.
                Return True
        End Select
        Return False
    End Function
#End Region

#Region " Child ViewModels "

#End Region

#Region " Parent ViewModel "

#End Region

    ''' <summary>
    ''' Compares the lookup's ID with this record's DiscountCodeID, for use as a match predicate
    ''' over lookup items. lk must not be Nothing, because its ID is read directly.
    ''' </summary>
    Private Function MatchesDiscountCodeID(ByVal lk As LKDiscountCodeViewModel) As Boolean
        Return (lk.ID = DiscountCodeID)
    End Function

End Class
