' Presents one service-type record's settings to a view as read-only properties, reading each
' value from ServiceType_ServiceTypeLK through a null-conditional access, or returning a fixed
' placeholder when Bootstrapper.IsDesignMode is set. Each value has companion properties that
' share one key string, such as "ServiceType_DelegateType1". A _Label property asks
' UserGetLabelDsc first and falls back to XperiosLanguage. A _Visible property asks
' UserCodeCheckVisibility first and, when that hook gives no answer, decides from ViewMode and
' often from whether the value is empty. This part of the class declares no fields, so every
' getter recomputes its result from the lookup record on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class MessageContentTemplateViewModel

    ''' <summary>
    ''' A Hide or Show answer from the hook decides the result outright. With Notspecified,
    ''' read-only mode hides a booking type of 0 and shows any other value: 0 gives False and 2
    ''' gives True. Editable mode always shows the field so that it can be filled in.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        Return If(ServiceType_BookingType = 0, False, True)
                    Else
                        Return True
                    End If
            End Select
            ' This line runs only when the hook returns a CheckVisibilityEnum value other than the
            ' three handled above, and that value hides the field. The same fall-through applies
            ' to every _Visible property below.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is visibility for one choice within the booking type rather than for the field itself.
    ''' It does not consult ViewMode or the stored value, so Notspecified always shows the choice,
    ''' and only an explicit Hide or an unhandled enum value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Individual choice. A hook rule matches this choice only by the exact key
    ''' "ServiceType_BookingType_Groups", so renaming that string detaches any existing rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other booking-type choices, under the key "ServiceType_BookingType_List".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_BookingType_List")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records table tblServiceType, column DelegateType1 and a 50-character maximum
    ''' as metadata. In design mode the getter returns a literal so a designer has visible text. At
    ''' run time the ?. operator yields Nothing instead of throwing when no lookup record is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            ' _Info starts empty and is handed to the label hook. When the hook returns True,
            ' whatever it left in _Info is returned unchanged, even an empty string. Otherwise the
            ' language lookup under "DelegateType1" supplies the text, with "Delegate Type 1" as
            ' its default.
            Dim _Info As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType1", _Info) Then _Info = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            ' The key here must match the key used by the label getter so that both hooks
            ' configure the same field.
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' VB string equality treats Nothing and "" as equal, so a missing lookup
                        ' record and a blank column both hide the field in read-only mode. Any
                        ' text, such as "Adult", shows it. In design mode the placeholder text is
                        ' non-empty, so the field shows.
                        Return If(ServiceType_DelegateType1 = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Mirrors DelegateType1, with column DelegateType2 and the same 50-character limit.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim _Info As String = ""
            ' Falls back to the "DelegateType2" language entry when the hook does not supply a
            ' label.
            If Not UserGetLabelDsc("ServiceType_DelegateType2", _Info) Then _Info = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' Hides in read-only mode for both Nothing and "", through VB string
                        ' equality.
                        Return If(ServiceType_DelegateType2 = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Mirrors DelegateType1, with column DelegateType3.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "DelegateType3" language entry is the
            ' fallback.
            If Not UserGetLabelDsc("ServiceType_DelegateType3", _Info) Then _Info = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' A blank or missing DelegateType3 hides the field in read-only mode. In
                        ' editable mode it stays visible.
                        Return If(ServiceType_DelegateType3 = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Mirrors DelegateType1, with column DelegateType4.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "DelegateType4" language entry is the
            ' fallback.
            If Not UserGetLabelDsc("ServiceType_DelegateType4", _Info) Then _Info = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' A blank or missing DelegateType4 hides the field in read-only mode.
                        Return If(ServiceType_DelegateType4 = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A flag read from the lookup record. The design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ShowInCatalog
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the language entry "ShowInCatalog" is the
            ' fallback.
            If Not UserGetLabelDsc("ServiceType_ShowInCatalog", _Info) Then _Info = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Both view-mode branches return True, so with Notspecified a False flag is still
                ' displayed. Unlike the text fields, nothing is hidden for being empty here; only
                ' the hook can hide this flag.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Yields Nothing when the lookup record is absent or the column holds no value. Design mode
    ''' returns a fixed placeholder Guid instead.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As Global.System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "NoteOfInterestArea" language entry is the
            ' fallback.
            If Not UserGetLabelDsc("ServiceType_NoteOfInterestArea", _Info) Then _Info = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' Only the absence of a value hides the field in read-only mode. Any Guid
                        ' that is present counts as filled in.
                        Return If(ServiceType_NoteOfInterestArea Is Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A flag from the lookup record, with False as the design-mode placeholder.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "RequestAdditionalContactsIfAdult" language
            ' entry is the fallback.
            If Not UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", _Info) Then _Info = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Both view-mode branches return True, so the flag shows whether it is set or not
                ' unless the hook says Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A one-character code, matching MaxLength 1. Design mode returns "N", which the formatted
    ''' getter below renders as "None" when the formatting hook does not handle the field.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "N"
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountType
        End Get
    End Property

    ''' <summary>
    ''' The formatting hook is consulted first, and a True result returns its text unchanged.
    ''' Otherwise Nothing maps to "" before the Select runs, and the known codes map as "N" to
    ''' "None", "P" to "Percentage" and "V" to "Value". Any other code, for example "X", also yields
    ''' "". These fallback words are returned directly and are not passed through XperiosLanguage,
    ''' unlike the labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim _Formatted As String = ""
            If Not UserGetFormattedValue("ServiceType_MultiActivityDiscountType", _Formatted) Then
                If ServiceType_MultiActivityDiscountType Is Nothing Then Return ""
                Select Case ServiceType_MultiActivityDiscountType
                    Case "N" : Return "None"
                    Case "P" : Return "Percentage"
                    Case "V" : Return "Value"
                    Case Else : Return ""
                End Select
            End If
            Return _Formatted
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "MultiActivityDiscountType" language entry is
            ' the fallback.
            If Not UserGetLabelDsc("ServiceType_MultiActivityDiscountType", _Info) Then _Info = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' Nothing and "" hide the field in read-only mode, but the code "N" is
                        ' non-empty. A discount type of None is therefore still displayed.
                        Return If(ServiceType_MultiActivityDiscountType = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the None choice, whose key suffix matches the word that code "N" formats to.
    ''' No view-mode test applies, so Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Percentage choice, which corresponds to code "P". Notspecified shows it
    ''' in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Value choice, which corresponds to code "V". Notspecified shows it in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Single read from the lookup record. Design mode returns 1.0, so read-only visibility
    ''' treats the design-mode value as filled in.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim _Formatted As String = ""
            ' If the formatting hook declines, "{0}" formats the value with the current culture
            ' and no fixed number of decimals. For example, 2.5 becomes "2.5" or "2,5" depending
            ' on the culture's decimal separator.
            If Not UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", _Formatted) Then _Formatted = String.Format("{0}", ServiceType_MultiActivityDiscountValue)
            Return _Formatted
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "MultiActivityDiscountValue" language entry
            ' is the fallback.
            If Not UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", _Info) Then _Info = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' The comparison is an exact equality with 0. A stored 0 hides the field
                        ' in read-only mode, while 0.25 shows it.
                        Return If(ServiceType_MultiActivityDiscountValue = 0, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Single read from the lookup record. The design-mode placeholder is 1.0.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0
            Return ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim _Formatted As String = ""
            ' Same culture-dependent "{0}" fallback as the discount value. The hook's text wins
            ' when it returns True.
            If Not UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", _Formatted) Then _Formatted = String.Format("{0}", ServiceType_MultiActivityAdultDiscount)
            Return _Formatted
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "MultiActivityAdultDiscount" language entry
            ' is the fallback.
            If Not UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", _Info) Then _Info = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' Read-only mode hides the field only when the adult discount equals 0
                        ' exactly.
                        Return If(ServiceType_MultiActivityAdultDiscount = 0, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' An Integer read from the lookup record. The design-mode placeholder is 1, so the field shows
    ''' in read-only mode during design.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "MultiActivityDiscountMaxNo" language entry
            ' is the fallback.
            If Not UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", _Info) Then _Info = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' A maximum of 0 hides the field in read-only mode. Any other count, such
                        ' as 3, shows it.
                        Return If(ServiceType_MultiActivityDiscountMaxNo = 0, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' An email-sending flag from the lookup record. Design mode returns False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendWithdrawalEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "SendWithdrawalEmail" language entry is the
            ' fallback.
            If Not UserGetLabelDsc("ServiceType_SendWithdrawalEmail", _Info) Then _Info = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Both view-mode branches return True, so the flag is displayed whether it is set
                ' or not unless the hook says Hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' An email-sending flag from the lookup record. Design mode returns False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendTransferEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "SendTransferEmail" language entry is the
            ' fallback.
            If Not UserGetLabelDsc("ServiceType_SendTransferEmail", _Info) Then _Info = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified shows the flag in every view mode. Only an explicit Hide, or an
                ' unhandled enum value, hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' An email-sending flag from the lookup record. Design mode returns False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendNextLessonEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "SendNextLessonEmail" language entry is the
            ' fallback.
            If Not UserGetLabelDsc("ServiceType_SendNextLessonEmail", _Info) Then _Info = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified shows the flag in every view mode, regardless of its value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' An email-sending flag from the lookup record. Design mode returns False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "SendWithdrawalAndTransferToTeacherEmail"
            ' language entry is the fallback.
            If Not UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", _Info) Then _Info = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified shows the flag in every view mode, regardless of its value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' An email-sending flag from the lookup record. Design mode returns False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.SendResourceAssignedEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first, and the "SendResourceAssignedEmail" language entry is
            ' the fallback.
            If Not UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", _Info) Then _Info = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            Return _Info
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified shows the flag in every view mode, regardless of its value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A nullable Guid read from the lookup record. It yields Nothing when the record is absent or
    ''' the column is empty, and design mode returns a fixed placeholder Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Global.System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.ResourceServiceType
        End Get
    End Property

    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim _Info As String = ""
            ' The label hook is asked first under the key "ServiceType_ResourceServiceType", and
            ' the "ResourceServiceType" language entry with default "Resource Service Type" is the
            ' fallback.
            If Not UserGetLabelDsc("ServiceType_ResourceServiceType", _Info) Then _Info = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            Return _Info
        End Get
    End Property

End Class
