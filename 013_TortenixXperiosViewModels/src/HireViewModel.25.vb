' Exposes read-only display fields on the hire view model, drawn from two lookup objects: the hire
' it was transferred from (TransferedFrom_HireLK) and its leave reason
' (LeaveReason_LeaveReasonLK). Each field has a family of properties: a value getter, a label, a
' visibility flag and sometimes a formatted string. The value getter returns a placeholder in
' design mode, Nothing when the lookup is absent, and otherwise the lookup's value. Labels,
' visibility and formatting each ask a user-code hook first and use built-in rules only when it
' declines. Visibility and formatted getters read the value getters, so they follow the current
' lookup and ViewMode.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel
#Region "TransferedFrom_DebtorContactName_Visible"
    ''' <summary>
    ''' Visibility rule used by every field-level _Visible property here. A user-code Hide or Show
    ''' verdict wins outright. With Notspecified, the field is always shown in Add and Edit, while
    ''' in ReadOnly text fields are shown only when they hold something.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DebtorContactName_Visible As Boolean
        Get
            ' The hook key is the full property-family name including the TransferedFrom_ prefix,
            ' so overrides can target this copy of the column separately from any other.
            Select Case UserCodeCheckVisibility("TransferedFrom_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' VB string equality treats Nothing as equal to "", so in ReadOnly the
                        ' field is hidden both when the contact name is blank and when no
                        ' transferred-from hire is loaded.
                        Case DataViewMode.ReadOnly : If TransferedFrom_DebtorContactName = "" Then Return False Else Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            ' Reached only when the hook returns some other enum value, or when ViewMode is none
            ' of ReadOnly, Add or Edit; the field is then hidden.
            Return False
        End Get
    End Property
#End Region

#Region "TransferedFrom_DebtorBlockAllCommunication"
    <VSEditor("tblContact", "DebtorBlockAllCommunication")>
    Public ReadOnly Property TransferedFrom_DebtorBlockAllCommunication As Boolean
        Get
            ' Design mode returns a fixed placeholder before the lookup is read, so the designer
            ' never needs a loaded hire.
            If Bootstrapper.IsDesignMode Then Return False
            ' Returning Nothing from a Boolean property yields False, so a missing
            ' transferred-from hire reads the same as a stored False.
            If TransferedFrom_HireLK Is Nothing Then Return Nothing
            Return TransferedFrom_HireLK.DebtorBlockAllCommunication
        End Get
    End Property
#End Region
#Region "TransferedFrom_DebtorBlockAllCommunication_Label"
    Public ReadOnly Property TransferedFrom_DebtorBlockAllCommunication_Label As String
        Get
            Dim retVal As String = ""
            ' When the hook reports True, whatever it left in retVal becomes the label. Otherwise
            ' the language string is looked up by the bare column key (without the TransferedFrom_
            ' prefix), with the English text as fallback.
            If Not UserGetLabelDsc("TransferedFrom_DebtorBlockAllCommunication", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_DebtorBlockAllCommunication_Visible"
    Public ReadOnly Property TransferedFrom_DebtorBlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DebtorBlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Boolean always has a value, so unlike the text fields it stays visible
                        ' in ReadOnly even when False or when the lookup is missing.
                        Case DataViewMode.ReadOnly : Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "TransferedFrom_ResourceGroupDsc"
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_ResourceGroupDsc As String
        Get
            ' The bracketed placeholder text lets the designer show where the value will appear.
            If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            ' A missing lookup gives Nothing, which the ReadOnly visibility check treats the same
            ' as an empty description.
            If TransferedFrom_HireLK Is Nothing Then Return Nothing
            Return TransferedFrom_HireLK.ResourceGroupDsc
        End Get
    End Property
#End Region
#Region "TransferedFrom_ResourceGroupDsc_Label"
    Public ReadOnly Property TransferedFrom_ResourceGroupDsc_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ResourceGroupDsc", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_ResourceGroupDsc_Visible"
    Public ReadOnly Property TransferedFrom_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in ReadOnly when the description is Nothing or "", which compare
                        ' equal in VB.
                        Case DataViewMode.ReadOnly : If TransferedFrom_ResourceGroupDsc = "" Then Return False Else Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "TransferedFrom_ServiceTypeDsc"
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            ' As with the resource group, a missing lookup yields Nothing rather than "".
            If TransferedFrom_HireLK Is Nothing Then Return Nothing
            Return TransferedFrom_HireLK.ServiceTypeDsc
        End Get
    End Property
#End Region
#Region "TransferedFrom_ServiceTypeDsc_Label"
    Public ReadOnly Property TransferedFrom_ServiceTypeDsc_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ServiceTypeDsc", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_ServiceTypeDsc_Visible"
    Public ReadOnly Property TransferedFrom_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Same empty-or-Nothing test as the resource group, so a missing lookup
                        ' hides the field in ReadOnly.
                        Case DataViewMode.ReadOnly : If TransferedFrom_ServiceTypeDsc = "" Then Return False Else Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "TransferedFrom_ServiceTypeCategory"
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property TransferedFrom_ServiceTypeCategory As Byte
        Get
            ' The designer sees category 1.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Nothing converts to 0 for a Byte, so a missing lookup reports category 0,
            ' indistinguishable from a stored 0.
            If TransferedFrom_HireLK Is Nothing Then Return Nothing
            Return TransferedFrom_HireLK.ServiceTypeCategory
        End Get
    End Property
#End Region
#Region "TransferedFrom_ServiceTypeCategory_Label"
    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ServiceTypeCategory", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_ServiceTypeCategory_Visible"
    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Shown in ReadOnly even for category 0, because numeric values are never
                        ' treated as empty here.
                        Case DataViewMode.ReadOnly : Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "TransferedFrom_ProgressedTo"
    <VSEditor("tblHire", "ProgressedTo")>
    Public ReadOnly Property TransferedFrom_ProgressedTo As Guid?
        Get
            ' Design mode returns a non-null Guid, so in the designer the HasValue-based
            ' visibility check treats the field as set.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' For a Guid? this Nothing is a true null, which the HasValue checks in the visibility
            ' property rely on.
            If TransferedFrom_HireLK Is Nothing Then Return Nothing
            Return TransferedFrom_HireLK.ProgressedTo
        End Get
    End Property
#End Region
#Region "TransferedFrom_ProgressedTo_Label"
    Public ReadOnly Property TransferedFrom_ProgressedTo_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ProgressedTo", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_ProgressedTo_Visible"
    Public ReadOnly Property TransferedFrom_ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In ReadOnly, shown only when ProgressedTo actually holds a Guid; a
                        ' missing lookup and a null column both hide it.
                        Case DataViewMode.ReadOnly : If Not TransferedFrom_ProgressedTo.HasValue Then Return False Else Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "TransferedFrom_ProgressedFrom"
    <VSEditor("tblHire", "ProgressedFrom")>
    Public ReadOnly Property TransferedFrom_ProgressedFrom As Guid?
        Get
            ' Same design-mode and null handling as ProgressedTo.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TransferedFrom_HireLK Is Nothing Then Return Nothing
            Return TransferedFrom_HireLK.ProgressedFrom
        End Get
    End Property
#End Region
#Region "TransferedFrom_ProgressedFrom_Label"
    Public ReadOnly Property TransferedFrom_ProgressedFrom_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ProgressedFrom", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_ProgressedFrom_Visible"
    Public ReadOnly Property TransferedFrom_ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In ReadOnly, shown only when ProgressedFrom holds a Guid.
                        Case DataViewMode.ReadOnly : If Not TransferedFrom_ProgressedFrom.HasValue Then Return False Else Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "TransferedFrom_ProgressedNotification"
    <VSEditor("tblHire", "ProgressedNotification")>
    Public ReadOnly Property TransferedFrom_ProgressedNotification As Date?
        Get
            ' The string literal is turned into a Date by VB's implicit conversion, giving the
            ' designer a fixed sample date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If TransferedFrom_HireLK Is Nothing Then Return Nothing
            Return TransferedFrom_HireLK.ProgressedNotification
        End Get
    End Property
#End Region
#Region "TransferedFrom_ProgressedNotification_Formatted"
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Formatted As String
        Get
            Dim retVal As String = ""
            ' The formatting hook runs first. When it declines and a date is set, the date is
            ' rendered as day, abbreviated month and two-digit year in the current UI culture. For
            ' example, 1 January 2000 becomes "01-Jan-00" under an English UI culture, and a null
            ' date leaves "".
            If Not UserGetFormattedValue("TransferedFrom_ProgressedNotification", retVal) Then
                If Me.TransferedFrom_ProgressedNotification.HasValue Then
                    retVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_ProgressedNotification)
                End If
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_ProgressedNotification_Label"
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ProgressedNotification", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_ProgressedNotification_Visible"
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in ReadOnly when no notification date is recorded or no
                        ' transferred-from hire is loaded.
                        Case DataViewMode.ReadOnly : If Not TransferedFrom_ProgressedNotification.HasValue Then Return False Else Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "TransferedFrom_TuitionStatus"
    <VSEditor("tblTuitionApplicant", "TuitionStatus", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_TuitionStatus As String
        Get
            ' The design placeholder "A" decodes to "Active" in the formatted property.
            If Bootstrapper.IsDesignMode Then Return "A"
            If TransferedFrom_HireLK Is Nothing Then Return Nothing
            Return TransferedFrom_HireLK.TuitionStatus
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_Formatted"
    Public ReadOnly Property TransferedFrom_TuitionStatus_Formatted As String
        Get
            Dim retVal As String = ""
            ' When the hook declines, the single-letter code is mapped to fixed English text and
            ' returned directly. The final Return retVal is therefore reached only when the hook
            ' supplied a value. Nothing and unrecognised codes give "", e.g. "X" gives "". These
            ' texts are not passed through XperiosLanguage as labels are.
            If Not UserGetFormattedValue("TransferedFrom_TuitionStatus", retVal) Then
                If TransferedFrom_TuitionStatus Is Nothing Then Return ""
                Select Case TransferedFrom_TuitionStatus
                    Case "A" : Return "Active"
                    Case "C" : Return "Cancelled Application"
                    Case "D" : Return "Offer Declined"
                    Case "E" : Return "Evaluating"
                    Case "L" : Return "Considering"
                    Case "M" : Return "Modification Requested"
                    Case "O" : Return "Offered"
                    Case "R" : Return "RequestedCancellation"
                    Case "V" : Return "Validation Required"
                    Case "W" : Return "Waiting List"
                    Case Else : Return ""
                End Select
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_Label"
    Public ReadOnly Property TransferedFrom_TuitionStatus_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("TransferedFrom_TuitionStatus", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("TuitionStatus", "Tuition Status")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_Visible"
    Public ReadOnly Property TransferedFrom_TuitionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TuitionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in ReadOnly when there is no status code (Nothing or "").
                        Case DataViewMode.ReadOnly : If TransferedFrom_TuitionStatus = "" Then Return False Else Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_Active"
    ''' <summary>
    ''' One flag exists per status code decoded in the formatted property, ten in all; this one
    ''' pairs with "A". Each hook key is the region name without _Visible. These flags ignore
    ''' ViewMode and the current status, and default to True both for Notspecified and for any other
    ''' hook result.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TuitionStatus_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TuitionStatus_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_Cancelled"
    ''' <summary>
    ''' Pairs with code "C", "Cancelled Application"; same default-True rule as the Active flag.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TuitionStatus_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TuitionStatus_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_OfferDeclined"
    ''' <summary>
    ''' Pairs with code "D", "Offer Declined".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TuitionStatus_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TuitionStatus_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_Evaluating"
    ''' <summary>
    ''' Pairs with code "E", "Evaluating".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TuitionStatus_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TuitionStatus_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_Considering"
    ''' <summary>
    ''' Pairs with code "L", "Considering".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TuitionStatus_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TuitionStatus_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_ModificationRequested"
    ''' <summary>
    ''' Pairs with code "M", "Modification Requested".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TuitionStatus_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TuitionStatus_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_Offered"
    ''' <summary>
    ''' Pairs with code "O", "Offered".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TuitionStatus_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TuitionStatus_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_RequestedCancellation"
    ''' <summary>
    ''' Pairs with code "R", decoded as "RequestedCancellation".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TuitionStatus_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TuitionStatus_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_ValidationRequired"
    ''' <summary>
    ''' Pairs with code "V", "Validation Required".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TuitionStatus_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TuitionStatus_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "TransferedFrom_TuitionStatus_Waiting"
    ''' <summary>
    ''' Pairs with code "W", "Waiting List"; the hook key ends in "_Waiting" rather than the full
    ''' status text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TuitionStatus_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_TuitionStatus_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return True
        End Get
    End Property
#End Region
#Region "TransferedFrom_DepositDate"
    <VSEditor("tblDeposit", "DepositDate")>
    Public ReadOnly Property TransferedFrom_DepositDate As Date?
        Get
            ' Same implicit string-to-Date placeholder as ProgressedNotification.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' For a Date? this Nothing is a real null, so the formatted property yields "" and
            ' ReadOnly visibility hides the field.
            If TransferedFrom_HireLK Is Nothing Then Return Nothing
            Return TransferedFrom_HireLK.DepositDate
        End Get
    End Property
#End Region
#Region "TransferedFrom_DepositDate_Formatted"
    Public ReadOnly Property TransferedFrom_DepositDate_Formatted As String
        Get
            Dim retVal As String = ""
            ' Same dd-MMM-yy rendering in the current UI culture as ProgressedNotification; no
            ' deposit date leaves "".
            If Not UserGetFormattedValue("TransferedFrom_DepositDate", retVal) Then
                If Me.TransferedFrom_DepositDate.HasValue Then
                    retVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_DepositDate)
                End If
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_DepositDate_Label"
    Public ReadOnly Property TransferedFrom_DepositDate_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("TransferedFrom_DepositDate", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("DepositDate", "Deposit Date")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_DepositDate_Visible"
    Public ReadOnly Property TransferedFrom_DepositDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DepositDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in ReadOnly when no deposit date is recorded.
                        Case DataViewMode.ReadOnly : If Not TransferedFrom_DepositDate.HasValue Then Return False Else Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "TransferedFrom_DepositHeld"
    <VSEditor("", "DepositHeld")>
    Public ReadOnly Property TransferedFrom_DepositHeld As Decimal
        Get
            ' The designer sees a deposit of 1.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Nothing converts to 0 for a Decimal, so a missing lookup reports a zero deposit
            ' rather than no value.
            If TransferedFrom_HireLK Is Nothing Then Return Nothing
            Return TransferedFrom_HireLK.DepositHeld
        End Get
    End Property
#End Region
#Region "TransferedFrom_DepositHeld_Formatted"
    Public ReadOnly Property TransferedFrom_DepositHeld_Formatted As String
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("TransferedFrom_DepositHeld", retVal) Then
                ' With no format provider, {0:c} uses the current thread culture, not the UI
                ' culture used for the dates. For example, 1 becomes "$1.00" under en-US. Because
                ' a missing lookup gives 0, this always produces a currency string, never "".
                retVal = String.Format("{0:c}", Me.TransferedFrom_DepositHeld)
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_DepositHeld_Label"
    Public ReadOnly Property TransferedFrom_DepositHeld_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("TransferedFrom_DepositHeld", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("DepositHeld", "Deposit Held")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "TransferedFrom_DepositHeld_Visible"
    Public ReadOnly Property TransferedFrom_DepositHeld_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DepositHeld")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Comparing a Decimal to Nothing tests for 0, so in ReadOnly both a zero
                        ' deposit and a missing lookup hide the field.
                        Case DataViewMode.ReadOnly : If TransferedFrom_DepositHeld = Nothing Then Return False Else Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "LeaveReason_LeaveReasonDsc"
    ''' <summary>
    ''' Leave-reason fields read a separate lookup, LeaveReason_LeaveReasonLK, but keep the same
    ''' placeholder, Nothing and value pattern.
    ''' </summary>
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonDsc Value)"
            ' A missing leave-reason lookup gives Nothing, which the ReadOnly check treats as an
            ' empty description.
            If LeaveReason_LeaveReasonLK Is Nothing Then Return Nothing
            Return LeaveReason_LeaveReasonLK.LeaveReasonDsc
        End Get
    End Property
#End Region
#Region "LeaveReason_LeaveReasonDsc_Label"
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("LeaveReason_LeaveReasonDsc", retVal) Then
                ' The language key "LeaveReasonDsc" is the bare column name; the hook key carries
                ' the LeaveReason_ prefix.
                retVal = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "LeaveReason_LeaveReasonDsc_Visible"
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in ReadOnly when the description is Nothing or "".
                        Case DataViewMode.ReadOnly : If LeaveReason_LeaveReasonDsc = "" Then Return False Else Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "LeaveReason_ApplyToTuition"
    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public ReadOnly Property LeaveReason_ApplyToTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Boolean Nothing is False, so no leave-reason lookup reads as "does not apply".
            If LeaveReason_LeaveReasonLK Is Nothing Then Return Nothing
            Return LeaveReason_LeaveReasonLK.ApplyToTuition
        End Get
    End Property
#End Region
#Region "LeaveReason_ApplyToTuition_Label"
    Public ReadOnly Property LeaveReason_ApplyToTuition_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("LeaveReason_ApplyToTuition", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            End If
            Return retVal
        End Get
    End Property
#End Region
#Region "LeaveReason_ApplyToTuition_Visible"
    Public ReadOnly Property LeaveReason_ApplyToTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' With no hook verdict the flag is always shown, because a Boolean is
                        ' never treated as empty.
                        Case DataViewMode.ReadOnly : Return True
                        Case DataViewMode.Add, DataViewMode.Edit : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "LeaveReason_ApplyToGroupMemberships"
    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' As with ApplyToTuition, a missing leave-reason lookup yields False.
            If LeaveReason_LeaveReasonLK Is Nothing Then Return Nothing
            Return LeaveReason_LeaveReasonLK.ApplyToGroupMemberships
        End Get
    End Property
#End Region
#Region "LeaveReason_ApplyToGroupMemberships_Label"
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label As String
        Get
            Dim retVal As String = ""
            ' The hook may supply the label; otherwise the language string for
            ' "ApplyToGroupMemberships" is used, with the English text as fallback.
            If Not UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            End If
            Return retVal
        End Get
    End Property
#End Region

End Class
