' Exposes fields of the service type lookup record linked to a DLAdjustmentViewModel as read-only,
' bindable properties. Each field follows one pattern: a value getter that reads
' ServiceType_ServiceTypeLK, a _Label getter, a _Visible getter and sometimes a _Formatted getter.
' The label, formatted and visibility getters first ask a per-field hook, keyed by the property
' name as a string, and use built-in defaults only when the hook gives no answer. Visibility and
' formatted getters call the value getter again, so they always reflect the current lookup.
' Nothing here writes back to the lookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel

#Region " LKServiceTypeViewModel Lookup class "

#Region " ServiceType.Manager "

    ''' <summary>
    ''' The VSEditor attribute ties the property to table "tblServiceType" and column "Manager". A
    ''' null Guid? means there is no lookup record or no manager on it.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")> Public ReadOnly Property ServiceType_Manager() As Guid?
        Get

            ' In design mode, returns a fixed GUID without touching the lookup, so a designer
            ' binding has a value and HasValue is True.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Reads the lookup once into a local, so the null test and the member read use the
            ' same object.
            Dim _LK = Me.ServiceType_ServiceTypeLK
            ' Return Nothing from a Guid? getter yields a Guid? with no value, so a missing lookup
            ' is treated like an unset manager.
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.Manager

        End Get
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when it supplies one. Otherwise it comes from the
    ''' language table under key "Manager", with "Manager" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Label() As String
        Get
            Dim _Ret As String = ""
            ' _Ret is filled only through the hook's second argument. When the hook returns False,
            ' the language lookup replaces whatever is in _Ret.
            If (Not UserGetLabelDsc("ServiceType_Manager", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("Manager", "Manager") : End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in two stages: an explicit Hide or Show from the hook wins; only
    ''' Notspecified falls back to the view-mode rule below.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible() As Boolean
        Get

            ' The string key must match the property name exactly, or the hook sees a different
            ' field.
            Select Case UserCodeCheckVisibility("ServiceType_Manager")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' The nested Select applies the default rule. In Browse, an empty value is hidden;
                ' in every other mode, the field is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' Example: in Browse, with no lookup record, ServiceType_Manager has no
                        ' value, so this returns False. With a manager GUID present, it returns
                        ' True.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (Not ServiceType_Manager.HasValue) Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            ' Reached only when the hook's result matches none of the three listed cases, so an
            ' unrecognised answer hides the field.
            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.AssistantManager "

    ''' <summary>
    ''' Same pattern as ServiceType_Manager, for column "AssistantManager". It is null when the
    ''' lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")> Public ReadOnly Property ServiceType_AssistantManager() As Guid?
        Get

            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim _LK = Me.ServiceType_ServiceTypeLK
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.AssistantManager

        End Get
    End Property

    ''' <summary>
    ''' Falls back to key "AssistantManager" with the default text "Assistant Manager" when
    ''' UserGetLabelDsc supplies nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_AssistantManager", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager") : End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' Follows the Manager rule: hook first, then Browse hides the field when the GUID is null.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' In design mode the value getter returns a GUID, so HasValue is True and
                        ' the field shows in Browse.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (Not ServiceType_AssistantManager.HasValue) Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.BookingType "

    ''' <summary>
    ''' An integer code for the booking type. A missing lookup returns 0, which is the same as code
    ''' 0.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")> Public ReadOnly Property ServiceType_BookingType() As Integer
        Get

            If (Bootstrapper.IsDesignMode) Then Return 0

            Dim _LK = Me.ServiceType_ServiceTypeLK
            ' Because 0 is also a real code, callers cannot tell "no lookup" from code 0 through
            ' this property alone.
            If (_LK Is Nothing) Then Return 0
            Return _LK.BookingType

        End Get
    End Property

    ''' <summary>
    ''' Turns the booking code into display text unless UserGetFormattedValue supplies its own text
    ''' for this field.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted() As String
        Get

            Dim _Ret As String = ""

            ' When the hook returns True, its text is used as is and the code table below is
            ' skipped.
            If (Not UserGetFormattedValue("ServiceType_BookingType", _Ret)) Then

                ' Example: code 1 gives "Groups", and code 2 gives "List". These strings are fixed
                ' here and do not pass through XperiosLanguage.
                Select Case ServiceType_BookingType
                    Case 0 : _Ret = "Individual"
                    Case 1 : _Ret = "Groups"
                    Case 2 : _Ret = "List"
                    ' Any code outside 0 to 2 formats as an empty string rather than raising an
                    ' error.
                    Case Else : _Ret = ""
                End Select

            End If

            Return _Ret

        End Get
    End Property

    Public ReadOnly Property ServiceType_BookingType_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_BookingType", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("BookingType", "Booking Type") : End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the booking type field as a whole. The three per-option properties that
    ''' follow cover the individual choices.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible() As Boolean
        Get


            Select Case UserCodeCheckVisibility("ServiceType_BookingType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' In Browse, code 0 hides the field even when a lookup exists, because 0
                        ' counts as empty here. Codes 1 and 2 show it.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (Me.ServiceType_BookingType = 0) Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Visibility of the code 0 option, keyed "ServiceType_BookingType_Individual". When the hook
    ''' has no rule, the option is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible() As Boolean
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
    ''' Same rule as the Individual option, for the code 1 option. There is no view-mode or value
    ''' check, only the hook.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible() As Boolean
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
    ''' Same rule again, for the code 2 option. A hook result outside the three cases falls through
    ''' to False.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible() As Boolean
        Get


            Select Case UserCodeCheckVisibility("ServiceType_BookingType_List")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.DelegateType1 "

    ''' <summary>
    ''' A free-text delegate type. The attribute gives MaxLength 50, but this getter does not trim
    ''' or check length.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)> Public ReadOnly Property ServiceType_DelegateType1() As String
        Get

            ' The design-mode text is non-empty, so the field shows in Browse in the designer.
            If (Bootstrapper.IsDesignMode) Then Return "(DelegateType1 Value)"

            Dim _LK = Me.ServiceType_ServiceTypeLK
            ' Returns Nothing, not an empty string, when the lookup is missing. Callers that
            ' concatenate or measure it must allow for Nothing.
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.DelegateType1

        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_DelegateType1", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1") : End If
            Return _Ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' VB's = on strings treats Nothing like a zero-length string, so both a
                        ' missing lookup and an empty value hide the field in Browse.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (ServiceType_DelegateType1 = "") Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.DelegateType2 "

    ''' <summary>
    ''' Same pattern as DelegateType1, for column "DelegateType2", also with MaxLength 50.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)> Public ReadOnly Property ServiceType_DelegateType2() As String
        Get

            If (Bootstrapper.IsDesignMode) Then Return "(DelegateType2 Value)"

            Dim _LK = Me.ServiceType_ServiceTypeLK
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.DelegateType2

        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_DelegateType2", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2") : End If
            Return _Ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' As for DelegateType1, a Nothing or zero-length value hides the field in
                        ' Browse. Any other text shows it.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (ServiceType_DelegateType2 = "") Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.DelegateType3 "

    ''' <summary>
    ''' Same pattern as DelegateType1, for column "DelegateType3".
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)> Public ReadOnly Property ServiceType_DelegateType3() As String
        Get

            If (Bootstrapper.IsDesignMode) Then Return "(DelegateType3 Value)"

            Dim _LK = Me.ServiceType_ServiceTypeLK
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.DelegateType3

        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_DelegateType3", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3") : End If
            Return _Ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' Browse visibility depends only on whether the text is empty.
                        ' Whitespace-only text counts as a value and shows the field.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (ServiceType_DelegateType3 = "") Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.DelegateType4 "

    ''' <summary>
    ''' Same pattern as DelegateType1, for column "DelegateType4".
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)> Public ReadOnly Property ServiceType_DelegateType4() As String
        Get

            If (Bootstrapper.IsDesignMode) Then Return "(DelegateType4 Value)"

            Dim _LK = Me.ServiceType_ServiceTypeLK
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.DelegateType4

        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_DelegateType4", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4") : End If
            Return _Ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' Same empty-string test as the other delegate types. Other view modes
                        ' always show the field when the hook has no rule.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (ServiceType_DelegateType4 = "") Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.ShowInCatalog "

    ''' <summary>
    ''' A Boolean flag from the lookup. Design mode returns False.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")> Public ReadOnly Property ServiceType_ShowInCatalog() As Boolean
        Get

            If (Bootstrapper.IsDesignMode) Then Return False

            Dim _LK = Me.ServiceType_ServiceTypeLK
            ' Nothing converts to False for a Boolean result, so a missing lookup reads the same
            ' as an unset flag.
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.ShowInCatalog

        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowInCatalog_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_ShowInCatalog", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog") : End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' Unlike the value fields, a flag has no Browse emptiness test, so False is still displayed.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' This Select has only Case Else, so every view mode returns True once the
                    ' hook gives Notspecified.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.NoteOfInterestArea "

    ''' <summary>
    ''' Same pattern as ServiceType_Manager, for column "NoteOfInterestArea".
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")> Public ReadOnly Property ServiceType_NoteOfInterestArea() As Guid?
        Get

            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim _LK = Me.ServiceType_ServiceTypeLK
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.NoteOfInterestArea

        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_NoteOfInterestArea", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area") : End If
            Return _Ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' In Browse, the field is hidden when the GUID is null, which also covers
                        ' a missing lookup.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (Not ServiceType_NoteOfInterestArea.HasValue) Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.RequestAdditionalContactsIfAdult "

    ''' <summary>
    ''' A Boolean flag. A missing lookup yields False through the Nothing-to-Boolean conversion.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")> Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult() As Boolean
        Get

            If (Bootstrapper.IsDesignMode) Then Return False

            Dim _LK = Me.ServiceType_ServiceTypeLK
            ' As with the other flags, a False from a missing lookup cannot be told apart from a
            ' stored False.
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.RequestAdditionalContactsIfAdult

        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult") : End If
            Return _Ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' There is no per-mode rule, so the flag shows in all view modes unless the
                    ' hook says Hide.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.MultiActivityDiscountType "

    ''' <summary>
    ''' A one-character discount type code. The attribute gives MaxLength 1, and design mode returns
    ''' "N".
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)> Public ReadOnly Property ServiceType_MultiActivityDiscountType() As String
        Get

            ' "N" is one of the codes that the formatted getter maps, so designer previews show
            ' "None".
            If (Bootstrapper.IsDesignMode) Then Return "N"

            Dim _LK = Me.ServiceType_ServiceTypeLK
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.MultiActivityDiscountType

        End Get
    End Property

    ''' <summary>
    ''' Maps the discount type code to display text unless UserGetFormattedValue supplies the text.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted() As String
        Get

            Dim _Ret As String = ""

            If (Not UserGetFormattedValue("ServiceType_MultiActivityDiscountType", _Ret)) Then

                ' The Nothing test runs before the Select, so a missing lookup formats as an empty
                ' string explicitly.
                If (ServiceType_MultiActivityDiscountType Is Nothing) Then
                    _Ret = ""
                Else
                    ' Matching is by whole string: "P" gives "Percentage", and "V" gives "Value".
                    ' Any other string, including an empty one, gives an empty string.
                    Select Case ServiceType_MultiActivityDiscountType
                        Case "N" : _Ret = "None"
                        Case "P" : _Ret = "Percentage"
                        Case "V" : _Ret = "Value"
                        Case Else : _Ret = ""
                    End Select
                End If

            End If

            Return _Ret

        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_MultiActivityDiscountType", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type") : End If
            Return _Ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' A Nothing or empty code hides the field in Browse. Any one-character
                        ' code, mapped or not, shows it.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (ServiceType_MultiActivityDiscountType = "") Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Option-level visibility for code "N". When the hook has no rule, it is always shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible() As Boolean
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
    ''' Option-level visibility for code "P", with the same hook-only rule as the None option.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible() As Boolean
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
    ''' Option-level visibility for code "V", with the same hook-only rule. An unrecognised hook
    ''' result falls through to False.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible() As Boolean
        Get


            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.MultiActivityDiscountValue "

    ''' <summary>
    ''' A Single discount value. Design mode returns 1.0.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")> Public ReadOnly Property ServiceType_MultiActivityDiscountValue() As Single
        Get

            If (Bootstrapper.IsDesignMode) Then Return 1.0F

            Dim _LK = Me.ServiceType_ServiceTypeLK
            ' Return Nothing in a Single getter yields 0.0, so a missing lookup reads as a zero
            ' discount.
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.MultiActivityDiscountValue

        End Get
    End Property

    ''' <summary>
    ''' Formats the discount value as plain text when UserGetFormattedValue gives no text of its
    ''' own.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted() As String
        Get

            Dim _Ret As String = ""

            If (Not UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", _Ret)) Then

                ' "{0}" uses the current culture with no fixed decimals. For example, 12.5 becomes
                ' "12.5" or "12,5", depending on the culture's decimal separator.
                _Ret = String.Format("{0}", Me.ServiceType_MultiActivityDiscountValue)

            End If

            Return _Ret

        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value") : End If
            Return _Ret
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' In Browse, a value of exactly 0 hides the field, which also covers a
                        ' missing lookup. Any non-zero value, including a negative one, shows it.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (ServiceType_MultiActivityDiscountValue = 0) Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.MultiActivityAdultDiscount "

    ''' <summary>
    ''' Same pattern as MultiActivityDiscountValue, for column "MultiActivityAdultDiscount". A
    ''' missing lookup gives 0.0.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")> Public ReadOnly Property ServiceType_MultiActivityAdultDiscount() As Single
        Get

            If (Bootstrapper.IsDesignMode) Then Return 1.0F

            Dim _LK = Me.ServiceType_ServiceTypeLK
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.MultiActivityAdultDiscount

        End Get
    End Property

    ''' <summary>
    ''' Culture-dependent text with the same "{0}" rule as the discount value, unless the hook
    ''' supplies the text.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted() As String
        Get

            Dim _Ret As String = ""

            If (Not UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", _Ret)) Then

                _Ret = String.Format("{0}", Me.ServiceType_MultiActivityAdultDiscount)

            End If

            Return _Ret

        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount") : End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Then Browse hides the field when the value is 0, and other modes always show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' Example: a stored 0 and a missing lookup both return 0 here, so both
                        ' hide the field in Browse.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (ServiceType_MultiActivityAdultDiscount = 0) Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.MultiActivityDiscountMaxNo "

    ''' <summary>
    ''' An integer limit from the lookup. Design mode returns 1, so the field appears in Browse in
    ''' the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")> Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo() As Integer
        Get

            If (Bootstrapper.IsDesignMode) Then Return 1

            Dim _LK = Me.ServiceType_ServiceTypeLK
            ' Returns 0 explicitly when the lookup is missing, which matches the Browse hiding
            ' rule below.
            If (_LK Is Nothing) Then Return 0
            Return _LK.MultiActivityDiscountMaxNo

        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No") : End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the Browse zero test, then shown in every other mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        ' Example: a limit of 3 shows the field in Browse, while a limit of 0 or
                        ' no lookup hides it.
                        Case TortenixCoreBaseModel.ViewModeEnum.Browse : If (ServiceType_MultiActivityDiscountMaxNo = 0) Then Return False Else Return True
                        Case Else : Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.SendWithdrawalEmail "

    ''' <summary>
    ''' A Boolean flag from the lookup. A missing lookup reads as False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")> Public ReadOnly Property ServiceType_SendWithdrawalEmail() As Boolean
        Get

            If (Bootstrapper.IsDesignMode) Then Return False

            Dim _LK = Me.ServiceType_ServiceTypeLK
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.SendWithdrawalEmail

        End Get
    End Property

    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_SendWithdrawalEmail", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email") : End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' Same as the other flags: no emptiness test, so the field is shown in all view modes unless
    ''' the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only Case Else is present, so ViewMode does not affect the result here.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.SendTransferEmail "

    ''' <summary>
    ''' A Boolean flag. Design mode and a missing lookup both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")> Public ReadOnly Property ServiceType_SendTransferEmail() As Boolean
        Get

            If (Bootstrapper.IsDesignMode) Then Return False

            Dim _LK = Me.ServiceType_ServiceTypeLK
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.SendTransferEmail

        End Get
    End Property

    Public ReadOnly Property ServiceType_SendTransferEmail_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_SendTransferEmail", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email") : End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' Follows the same hook-only rule as the other flags, with the final False only for an
    ''' unmatched hook result.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Every view mode returns True here once the hook gives Notspecified.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region " ServiceType.SendNextLessonEmail "

    ''' <summary>
    ''' A Boolean flag with the same False defaults for design mode and for a missing lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")> Public ReadOnly Property ServiceType_SendNextLessonEmail() As Boolean
        Get

            If (Bootstrapper.IsDesignMode) Then Return False

            Dim _LK = Me.ServiceType_ServiceTypeLK
            ' Reads the lookup once, so the null check and the flag read see the same record.
            If (_LK Is Nothing) Then Return Nothing
            Return _LK.SendNextLessonEmail

        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label() As String
        Get
            Dim _Ret As String = ""
            If (Not UserGetLabelDsc("ServiceType_SendNextLessonEmail", _Ret)) Then : _Ret = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email") : End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' The last flag in the group, with the same hook-only visibility as the other flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A single Case Else: visible in every view mode when the hook gives no rule.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select

            ' Reached only if the hook's result matches none of the three cases, in which case the
            ' field is hidden.
            Return False

        End Get
    End Property

#End Region

#End Region

End Class
