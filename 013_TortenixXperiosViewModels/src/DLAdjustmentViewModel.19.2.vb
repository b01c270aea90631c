' Exposes the columns of the service-type record held in ServiceType_ServiceTypeLK as read-only
' properties of DLAdjustmentViewModel, so a view can show them beside the adjustment. Each column
' gets a value property plus _Label and usually _Visible companions, and coded or numeric columns
' also get _Formatted. The companions read the value property again on every get, so they always
' reflect the current ServiceType_ServiceTypeLK and nothing is cached here. Labels, formatted text
' and visibility each first ask a hook on Me, keyed by the property name, and use the built-in
' rule only when the hook answers False. In design mode every value property returns a fixed
' constant instead of reading the record.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

#Region "'ServiceTypeLK' LK ViewModel Main Fields"

    ''' <summary>
    ''' Returns the record's text, or Nothing when ServiceType_ServiceTypeLK is Nothing, because ?.
    ''' stops at the missing reference instead of throwing. The design-mode branch comes first so a
    ''' designer can render the field without any record loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(InviteOpenPeriodText Value)"
            Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            ' s starts empty and is handed to UserGetLabelDsc. When the hook returns True,
            ' whatever it left in s is the label. When it returns False, the label comes from
            ' XperiosLanguage, which gets the bare column name and an English caption. The hook
            ' key carries the ServiceType_ prefix and the language key does not, so an override in
            ' one place does not change the other.
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_InviteOpenPeriodText", s) = False Then s = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            ' AlwaysHidden and AlwaysVisible from the hook decide outright. Under Auto the field
            ' hides only in Browse mode when it has no value, so an empty field is kept out of
            ' read-only views but still offered in every other mode. Any other enum value hides
            ' the field.
            Select Case Me.UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' VB string equality treats Nothing as equal to "", so a missing
                        ' service-type record and an empty text both hide the field. For example,
                        ' a Nothing ServiceType_ServiceTypeLK yields Nothing here, which compares
                        ' equal to "" and returns False.
                        If Me.ServiceType_InviteOpenPeriodText = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode this returns 1. Otherwise the Byte column is read through ?., which yields a
    ''' Nullable(Of Byte) that is narrowed to Byte on return.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return ServiceType_ServiceTypeLK?.InviteNotificationFrequency
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_InviteNotificationFrequency", s) = False Then s = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            ' Same hook rules as the text fields, but under Auto both branches return True. A
            ' frequency of 0 therefore stays visible in Browse, and only the hook can hide it.
            Select Case Me.UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The result is typed Guid?, so a missing record or an unset manager comes through as Nothing
    ''' rather than as a default Guid. That is what lets the Browse check below tell empty from set.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property
    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_Manager", s) = False Then s = XperiosLanguage.GetLanguageString("Manager", "Manager")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing here covers two cases, no linked record and no manager stored.
                        ' Under Auto, both hide the field in Browse.
                        If Me.ServiceType_Manager Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Works like ServiceType_Manager: the Guid? result keeps Nothing distinct from any stored
    ''' value, and design mode returns a fixed Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_AssistantManager", s) = False Then s = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Under Auto in Browse, the assistant manager is hidden when it is
                        ' Nothing, whether the record is missing or the column is empty.
                        If Me.ServiceType_AssistantManager Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The result is a plain Integer code that the _Formatted property turns into words. In design
    ''' mode it returns 0, which formats as "Individual".
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 0
            Return ServiceType_ServiceTypeLK?.BookingType
        End Get
    End Property
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim s As String = ""
            ' The hook may supply the display text; if it does, the switch below is skipped.
            ' Otherwise codes 0, 1 and 2 map to fixed English words, and any other code, such as 3
            ' or -1, gives "". These words do not go through XperiosLanguage the way the label
            ' does.
            If Me.UserGetFormattedValue("ServiceType_BookingType", s) = False Then
                Select Case Me.ServiceType_BookingType
                    Case 0 : Return "Individual"
                    Case 1 : Return "Groups"
                    Case 2 : Return "List"
                End Select
                Return ""
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_BookingType", s) = False Then s = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The Browse check tests the raw code, not the formatted text. A booking
                        ' type of 0 hides the field under Auto even though it formats as
                        ' "Individual", while 1 shows "Groups" and 2 shows "List".
                        If Me.ServiceType_BookingType = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each booking-type option has its own hook key, made of the column key plus the option word.
    ''' Under Auto the option is always shown, whatever ServiceType_BookingType currently holds and
    ''' whatever the view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Individual option, keyed by ServiceType_BookingType_Groups. Under Auto it
    ''' is shown in every mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule again, keyed by ServiceType_BookingType_List. Only the hook's AlwaysHidden or an
    ''' unknown enum value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_List")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 50 appears only in the attribute. The getter returns whatever the record holds,
    ''' with no trimming or length check, and returns Nothing when there is no record.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DelegateType1 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_DelegateType1", s) = False Then s = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A Nothing or "" delegate type hides the field in Browse under Auto,
                        ' because VB string comparison treats the two as equal.
                        If Me.ServiceType_DelegateType1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DelegateType1: the design-mode string is returned first, and otherwise the
    ''' value is the record's column, or Nothing when there is no record.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DelegateType2 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_DelegateType2", s) = False Then s = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Hidden in Browse under Auto when the record is missing or the text is
                        ' empty, and shown in every other mode.
                        If Me.ServiceType_DelegateType2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the other delegate types, reading DelegateType3 from
    ''' ServiceType_ServiceTypeLK.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DelegateType3 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_DelegateType3", s) = False Then s = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.ServiceType_DelegateType3 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the other delegate types, reading DelegateType4. The four share no state
    ''' beyond the record itself.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DelegateType4 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_DelegateType4", s) = False Then s = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.ServiceType_DelegateType4 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns False. Otherwise the Boolean column is read through ?. and narrowed back
    ''' to Boolean on return.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return ServiceType_ServiceTypeLK?.ShowInCatalog
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_ShowInCatalog", s) = False Then s = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Both branches return True, so under Auto a False flag is still shown in
                    ' Browse rather than treated as empty. Only the hook can hide this field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The result is a Guid? that is Nothing for a missing record or an empty column, and the
    ''' Browse check relies on that.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_NoteOfInterestArea", s) = False Then s = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Under Auto in Browse, the field is hidden when no interest area is set
                        ' or when no record is linked.
                        If Me.ServiceType_NoteOfInterestArea Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Boolean flag is read the same way as ServiceType_ShowInCatalog, and design mode returns
    ''' False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", s) = False Then s = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Like the other Boolean flags, a False value is shown in Browse under
                        ' Auto. Both branches return True.
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Holds a one-character code, with MaxLength 1 in the attribute. Design mode returns "N",
    ''' which formats as "None".
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "N"
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountType
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim s As String = ""
            If Me.UserGetFormattedValue("ServiceType_MultiActivityDiscountType", s) = False Then
                ' Case Nothing matches both Nothing and "" under VB string equality, so a missing
                ' record or an empty code gives "". "N", "P" and "V" map to English words, and any
                ' other letter falls through to the final Return "".
                Select Case Me.ServiceType_MultiActivityDiscountType
                    Case Nothing : Return ""
                    Case "N" : Return "None"
                    Case "P" : Return "Percentage"
                    Case "V" : Return "Value"
                End Select
                Return ""
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountType", s) = False Then s = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Browse under Auto hides the field for Nothing or "", the same cases that
                        ' format to "". A stored "N" is not treated as empty and still shows as
                        ' "None".
                        If Me.ServiceType_MultiActivityDiscountType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each discount-type option has its own hook key, such as
    ''' ServiceType_MultiActivityDiscountType_None. Under Auto the option is shown whatever the
    ''' current code is.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the None option, keyed by the _Percentage suffix.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the None option, keyed by the _Value suffix. Under Auto it is visible in every
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Single column is read through ?. and narrowed to Single on return. Design mode returns
    ''' 1.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim s As String = ""
            If Me.UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", s) = False Then
                ' String.Format with {0} uses the current culture, so 2.5 renders as "2.5" or
                ' "2,5" depending on it. No rounding or percent sign is applied, whatever
                ' ServiceType_MultiActivityDiscountType holds.
                Return String.Format("{0}", Me.ServiceType_MultiActivityDiscountValue)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim s As String = ""
            If Me.UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", s) = False Then s = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' This is an exact comparison with 0. Any nonzero Single, even 0.01, keeps
                        ' the field visible in Browse under Auto, and only exactly 0 hides it.
                        If Me.ServiceType_MultiActivityDiscountValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read the same way as the discount value: a Single from the record, or 1 in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim s As String = ""
            If Me.UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", s) = False Then
                ' Formatting follows the same culture-dependent rule as the discount value. For
                ' example, the design-mode value 1 renders as "1", and 0.5 renders as "0.5" or
                ' "0,5".
                Return String.Format("{0}", Me.ServiceType_MultiActivityAdultDiscount)
            End If
            Return s
        End Get
    End Property

#End Region

End Class
