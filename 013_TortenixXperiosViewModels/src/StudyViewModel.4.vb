' Exposes fields of the linked service-type record, ServiceType_ServiceTypeLK, as read-only
' properties of the view model for the UI to bind to. Each field comes as a family: a value
' getter, a _Label, a _Visible and, for coded fields, a _Formatted text plus one _Visible flag per
' option. Value getters return fixed placeholders in design mode and otherwise read the record
' through a null-conditional access. Labels and formatted text first ask the user-code hooks
' (UserGetLabelDsc, UserGetFormattedValue) and fall back to XperiosLanguage or a fixed mapping.
' Visibility asks UserCodeCheckVisibility first and, only when it answers Notspecified, applies a
' ViewMode rule that hides empty values in Display mode. No state is kept here, so every getter
' recomputes from the record and ViewMode on each read.
Imports Tortenix.Xperios.Core
Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "Xperios View Layer"


#Region "Base Data Formatting"

    ''' <summary>
    ''' Decides whether the invite-open-period text is shown. The user-code hook's answer wins
    ''' outright, and the view-mode rule is applied only when the hook answers Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            ' The key is NameOf(ServiceType_InviteOpenPeriodText), which evaluates to
            ' "ServiceType_InviteOpenPeriodText". Renaming that property therefore changes the key
            ' that any user-code visibility rule must match.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_InviteOpenPeriodText))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means the hook has no opinion, so the built-in rule below decides.
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' In VB, comparing a String with "" is also True when the String is
                            ' Nothing. A missing value and an empty value are therefore both
                            ' hidden in Display mode. For example, Nothing gives False, "" gives
                            ' False and "Two weeks" gives True.
                            If ServiceType_InviteOpenPeriodText = "" Then
                                Return False
                            End If
                        ' Outside Display mode the value is not inspected, so the field stays
                        ' visible even when it is empty.
                        Case Else

                    End Select

                    Return True

                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field, so a new enum member defaults to hidden until a case is added for it.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this property with the InviteNotificationFrequency column of
    ''' tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            ' The design-mode check runs first, so the designer gets a sample value and
            ' ServiceType_ServiceTypeLK is never read there.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Nothing is cached, so each read reflects whatever record ServiceType_ServiceTypeLK
            ' currently holds.
            Return ServiceType_ServiceTypeLK?.InviteNotificationFrequency
        End Get
    End Property


    ''' <summary>
    ''' Resolves the caption in two steps: the user-code label override first, then the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            ' This variable is handed to UserGetLabelDsc and returned only when that call reports
            ' True, so an override must write its text into it.
            Dim xLanguageString = ""

            ' The key here is a literal string rather than NameOf, so it does not follow a rename
            ' of the property and has to be updated by hand.
            If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", xLanguageString) Then Return xLanguageString

            ' GetLanguageString receives the short key and the English caption "Invite
            ' Notification Frequency" as its second argument.
            Return XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_InviteNotificationFrequency))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' The Display branch is empty for this numeric field, so a Notspecified answer
                    ' always yields True, including when the frequency is 0.
                    Select Case ViewMode
                        Case ECardViewMode.Display

                        Case Else

                    End Select

                    Return True

                ' As in every _Visible getter here, an unrecognised hook answer hides the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This property is a Guid?, so the null-conditional read yields Nothing both when the record
    ''' has no manager and when ServiceType_ServiceTypeLK is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            ' The design-mode value is a real Guid, so HasValue is True and
            ' ServiceType_Manager_Visible keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property


    ''' <summary>
    ''' Same two-step label lookup as above, with the key "ServiceType_Manager" and the fallback key
    ''' "Manager".
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_Manager", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("Manager", "Manager")
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_Manager))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' An empty Guid? stands for "no manager", so in Display mode the field
                            ' is hidden when no manager is set or when no record is linked.
                            If Not Me.ServiceType_Manager.HasValue Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Mirrors ServiceType_Manager, reading the AssistantManager column.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The result is Nothing when either the column is empty or ServiceType_ServiceTypeLK
            ' is Nothing.
            Return ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property


    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_AssistantManager", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AssistantManager))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' As with Manager, a missing assistant hides the field in Display mode
                            ' only.
                            If Not Me.ServiceType_AssistantManager.HasValue Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The value is stored as an Integer code that the BookingTypeEnum members of ServiceTypeModel
    ''' are compared against.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            ' In design mode the result is the individual member of the enum, widened to Integer.
            If Bootstrapper.IsDesignMode Then
                Return Models.ServiceTypeModel.BookingTypeEnum.individual
            End If
            ' The property is typed Integer so it can be compared directly with the
            ' BookingTypeEnum members below.
            Return ServiceType_ServiceTypeLK?.BookingType
        End Get
    End Property

    ''' <summary>
    ''' Produces display text for the booking-type code. A user-code override is tried first, and
    ''' after that a fixed English mapping is used that does not pass through XperiosLanguage,
    ''' unlike the labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim xFormattedValue = ""

            ' UserGetFormattedValue is keyed by NameOf(ServiceType_BookingType), which is
            ' "ServiceType_BookingType", and the result is returned only when the call reports
            ' True.
            If UserGetFormattedValue(NameOf(ServiceType_BookingType), xFormattedValue) Then Return xFormattedValue

            ' The Integer is matched against the three enum members. For example, the groups
            ' member gives "Groups", and any code that matches none of the three falls to Case
            ' Else and gives "".
            Select Case ServiceType_BookingType
                Case Models.ServiceTypeModel.BookingTypeEnum.individual
                    Return "Individual"
                Case Models.ServiceTypeModel.BookingTypeEnum.groups
                    Return "Groups"
                Case Models.ServiceTypeModel.BookingTypeEnum.list
                    Return "List"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup with the literal key "ServiceType_BookingType" and the fallback key
    ''' "BookingType".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_BookingType", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
        End Get
    End Property

    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_BookingType))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' Individual is treated as the "empty" booking type. In Display mode
                            ' an individual booking type hides the field, while groups or list
                            ' shows it; in edit modes the field is shown for all three.
                            If ServiceType_BookingType = Models.ServiceTypeModel.BookingTypeEnum.individual Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Individual choice inside the booking-type editor. The hook key is built as
    ''' "ServiceType_BookingType" &amp; "_Individual", which gives
    ''' "ServiceType_BookingType_Individual".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_BookingType) & "_Individual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Option flags have no view-mode rule, so Notspecified shows the option
                    ' whatever the current booking type or mode.
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same as the Individual flag, with the hook key "ServiceType_BookingType_Groups".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_BookingType) & "_Groups")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same as the Individual flag, with the hook key "ServiceType_BookingType_List".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_BookingType) & "_List")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A free-text column of tblServiceType; the attribute carries a MaxLength of 50 for it.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            ' The design placeholder names the column, so the designer can show which field is
            ' bound.
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType1 Value)"
            End If
            ' For a String member the null-conditional read simply gives Nothing when
            ' ServiceType_ServiceTypeLK is Nothing.
            Return ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property


    ''' <summary>
    ''' Caption lookup with the literal key "ServiceType_DelegateType1" and the fallback key
    ''' "DelegateType1".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_DelegateType1", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType1))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' Nothing or "" both hide the field in Display mode, for the same VB
                            ' string-comparison reason as the invite text above.
                            If ServiceType_DelegateType1 = "" Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DelegateType1, reading the DelegateType2 column with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType2 Value)"
            End If
            Return ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property


    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_DelegateType2", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType2))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' A Nothing or empty second delegate type hides the field in Display
                            ' mode only.
                            If ServiceType_DelegateType2 = "" Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DelegateType1, reading the DelegateType3 column.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType3 Value)"
            End If
            Return ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property


    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_DelegateType3", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType3))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' A Nothing or empty value hides the field in Display mode only.
                            If ServiceType_DelegateType3 = "" Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DelegateType1, reading the DelegateType4 column.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType4 Value)"
            End If
            Return ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property


    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_DelegateType4", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType4))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' A Nothing or empty value hides the field in Display mode only.
                            If ServiceType_DelegateType4 = "" Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A flag column; in design mode it reads as False.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return ServiceType_ServiceTypeLK?.ShowInCatalog
        End Get
    End Property


    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_ShowInCatalog", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ShowInCatalog))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' A False value is not treated as empty, so a Notspecified answer keeps the
                    ' flag visible in every mode.
                    Select Case ViewMode
                        Case ECardViewMode.Display

                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A Guid? reference read like Manager, so it is Nothing when the column is empty or no record
    ''' is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property


    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_NoteOfInterestArea", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_NoteOfInterestArea))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' An unset reference hides the field in Display mode, just as for
                            ' Manager.
                            If Not Me.ServiceType_NoteOfInterestArea.HasValue Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A flag column read like ServiceType_ShowInCatalog.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
        End Get
    End Property


    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestAdditionalContactsIfAdult))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' No value test in Display mode, so the flag is shown whether it is True or
                    ' False.
                    Select Case ViewMode
                        Case ECardViewMode.Display

                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A one-character code column (MaxLength 1); the codes mapped below are "N", "P" and "V".
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            ' The design placeholder "N" maps to "None" in the formatted text.
            If Bootstrapper.IsDesignMode Then
                Return "N"
            End If
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountType
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim xFormattedValue = ""

            ' A user-code override of the formatted text takes precedence over the built-in
            ' mapping.
            If UserGetFormattedValue(NameOf(ServiceType_MultiActivityDiscountType), xFormattedValue) Then Return xFormattedValue

            ' A Nothing code, which also results when no record is linked, returns "" before any
            ' matching is done.
            If Me.ServiceType_MultiActivityDiscountType Is Nothing Then
                Return ""
            End If

            ' The code is mapped to fixed English words. For example, "P" gives "Percentage", and
            ' any code other than N, P or V gives "".
            Select Case Me.ServiceType_MultiActivityDiscountType
                Case "N"
                    Return "None"
                Case "P"
                    Return "Percentage"
                Case "V"
                    Return "Value"
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_MultiActivityDiscountType", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_MultiActivityDiscountType))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' Only a Nothing or empty code hides the field in Display mode. "N" is
                            ' not empty, so a discount type of None is still shown.
                            If ServiceType_MultiActivityDiscountType = "" Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Visibility of the None choice, with the hook key
    ''' "ServiceType_MultiActivityDiscountType_None"; Notspecified shows it in every mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_MultiActivityDiscountType) & "_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Percentage choice, with the hook key
    ''' "ServiceType_MultiActivityDiscountType_Percentage".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_MultiActivityDiscountType) & "_Percentage")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Value choice, with the hook key
    ''' "ServiceType_MultiActivityDiscountType_Value".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_MultiActivityDiscountType) & "_Value")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A Single amount whose meaning depends on ServiceType_MultiActivityDiscountType, although
    ''' nothing in this getter reads the type.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim xFormattedValue = ""

            If UserGetFormattedValue(NameOf(ServiceType_MultiActivityDiscountValue), xFormattedValue) Then Return xFormattedValue

            ' Interpolation uses Single's default ToString under the current culture, so 2.5 shows
            ' as "2.5" or "2,5" depending on the culture. No percent sign or currency symbol is
            ' added, even when the type is "P" or "V".
            Return $"{Me.ServiceType_MultiActivityDiscountValue}"
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_MultiActivityDiscountValue))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' The test is an exact comparison with 0, so only a zero amount hides
                            ' the field in Display mode; a value such as 0.01 stays visible.
                            If Me.ServiceType_MultiActivityDiscountValue = 0 Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A second Single amount read from the MultiActivityAdultDiscount column, with the same design
    ''' placeholder of 1.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim xFormattedValue = ""

            If UserGetFormattedValue(NameOf(ServiceType_MultiActivityAdultDiscount), xFormattedValue) Then Return xFormattedValue

            ' Formatted with the same culture-dependent default as
            ' ServiceType_MultiActivityDiscountValue, unless the user-code hook supplies text.
            Return $"{Me.ServiceType_MultiActivityAdultDiscount}"
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_MultiActivityAdultDiscount))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' A zero adult discount hides the field in Display mode; any non-zero
                            ' value, including a negative one, shows it.
                            If Me.ServiceType_MultiActivityAdultDiscount = 0 Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' An Integer count read from the MultiActivityDiscountMaxNo column.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo
        End Get
    End Property


    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_MultiActivityDiscountMaxNo))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ECardViewMode.Display
                            ' A count of 0 counts as empty and hides the field in Display mode;
                            ' for example, 3 shows it.
                            If Me.ServiceType_MultiActivityDiscountMaxNo = 0 Then
                                Return False
                            End If
                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A flag column read like the other Boolean fields; in design mode it reads as False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return ServiceType_ServiceTypeLK?.SendWithdrawalEmail
        End Get
    End Property


    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim xLanguageString = ""

            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", xLanguageString) Then Return xLanguageString

            Return XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_SendWithdrawalEmail))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                    ' No value test in Display mode, so a False flag remains visible.
                    Select Case ViewMode
                        Case ECardViewMode.Display

                        Case Else

                    End Select

                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A flag column read like ServiceType_SendWithdrawalEmail, returning False in design mode and
    ''' otherwise the record's value.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return ServiceType_ServiceTypeLK?.SendTransferEmail
        End Get
    End Property

#End Region
#End Region

End Class
