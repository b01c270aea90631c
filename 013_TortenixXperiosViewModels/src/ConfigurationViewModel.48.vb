' Projects fields of the service type held in PupilConsent6ServiceType_ServiceTypeLK onto the
' configuration view model as read-only properties that a screen can bind to. Each column gets a
' value getter that reads the lookup, a _Label that resolves caption text, usually a _Visible that
' decides whether to show the field, and for some columns a _Formatted display string. The value
' getters are the shared source: _Visible and _Formatted read them rather than the lookup, so
' design-mode placeholders flow through the same rules. Every label, format and visibility
' decision first gives a user-code hook the chance to answer, keyed by the full property-style
' name, and falls back to built-in behaviour only when that hook declines.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Runtime.InteropServices
Imports System.Text.Json.Serialization
Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Reads DelegateType3 straight from the service-type lookup. The null-conditional access
    ''' returns Nothing instead of throwing when no lookup is loaded, and the Edit-mode check in the
    ''' matching _Visible property treats that Nothing as blank.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType3 As String
            Get
                ' Design mode returns before the lookup is touched, so a designer surface shows a
                ' fixed placeholder. Because that placeholder is non-empty, the field also counts
                ' as filled under the Edit-mode visibility rule.
                If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
                Return PupilConsent6ServiceType_ServiceTypeLK?.DelegateType3
            End Get
        End Property
    ''' <summary>
    ''' The caption comes from two sources in turn. UserGetLabelDsc is asked first, using the
    ''' screen-specific key; only when it returns False is the language table queried with the bare
    ''' column name. If the hook returns True, whatever cDesc holds after the call is returned as
    ''' is.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType3_Label As String
        Get
            ' Starting from an empty string means that a hook returning True without setting cDesc
            ' yields a blank caption, not a missing one.
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_DelegateType3", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If
            Return cDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in layers. A Hide or Show answer from the user-code hook is final,
    ''' only Notspecified falls through to the view-mode default, and any other enum value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType3_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_DelegateType3")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' In Edit mode, an empty text field is hidden. VB string equality treats
                        ' Nothing as equal to "", so both a missing lookup and a blank
                        ' DelegateType3 give False. Every other view mode shows the field whatever
                        ' it contains.
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.VMState.Edit
                                If PupilConsent6ServiceType_DelegateType3 = "" Then Return False Else Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Same lookup-backed pattern as DelegateType3 with its own placeholder. The MaxLength of 50
    ''' lives only in the attribute, and nothing in this getter trims or checks length.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType4 As String
            Get
                If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
                Return PupilConsent6ServiceType_ServiceTypeLK?.DelegateType4
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType4_Label As String
        Get
            Dim cDesc As String = ""
            ' The hook key carries the PupilConsent6ServiceType_ prefix while the language key is
            ' the bare column name. A user override can therefore change this screen's caption
            ' without altering the shared DelegateType4 translation.
            If Not UserGetLabelDsc("PupilConsent6ServiceType_DelegateType4", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType4_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_DelegateType4")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.VMState.Edit
                                ' Example with the hook returning Notspecified in Edit mode: a
                                ' value of "" or no lookup gives False, and a value of "A" gives
                                ' True. Outside Edit mode, both give True.
                                If PupilConsent6ServiceType_DelegateType4 = "" Then Return False Else Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Boolean flag from the lookup. Design mode returns False, so a designer preview shows it
    ''' unchecked.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property PupilConsent6ServiceType_ShowInCatalog As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False
                Return PupilConsent6ServiceType_ServiceTypeLK?.ShowInCatalog
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_ShowInCatalog_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_ShowInCatalog", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ShowInCatalog_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_ShowInCatalog")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' For Boolean fields, the inner Select has only Case Else. The flag is
                        ' therefore shown in Edit and every other mode alike, with no emptiness
                        ' test, and only the hook can hide it.
                        Select Case Me.ViewMode
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Typed as Guid? so a missing value stays Nothing. The _Visible property tests for that with
    ''' Is Nothing rather than comparing to an empty string.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property PupilConsent6ServiceType_NoteOfInterestArea As Guid?
            Get
                ' Design mode parses a fixed GUID literal so that the nullable has a value. The
                ' field then counts as present under the Edit-mode rule in a designer preview.
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return PupilConsent6ServiceType_ServiceTypeLK?.NoteOfInterestArea
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_NoteOfInterestArea", cDesc) Then
                ' The second argument passed to GetLanguageString is the spaced-out English
                ' wording of the column name, kept next to the lookup key.
                cDesc = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_NoteOfInterestArea_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_NoteOfInterestArea")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.VMState.Edit
                                ' Edit mode hides the field only when the Guid? has no value; any
                                ' assigned Guid keeps it visible.
                                If PupilConsent6ServiceType_NoteOfInterestArea Is Nothing Then Return False Else Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Another Boolean flag passed through from the lookup, with design mode again forcing False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property PupilConsent6ServiceType_RequestAdditionalContactsIfAdult As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False
                Return PupilConsent6ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_RequestAdditionalContactsIfAdult", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_RequestAdditionalContactsIfAdult")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' As with ShowInCatalog, content is never examined here, so Notspecified
                        ' shows the flag in every view mode.
                        Select Case Me.ViewMode
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes that the _Formatted property turns into text.
    ''' Design mode returns "N", which that mapping displays as None.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountType As String
            Get
                If Bootstrapper.IsDesignMode Then Return "N"
                Return PupilConsent6ServiceType_ServiceTypeLK?.MultiActivityDiscountType
            End Get
        End Property
    ''' <summary>
    ''' Display text for the discount code. UserGetFormattedValue is tried first, and only if it
    ''' returns False is the built-in mapping used. Example: "P" becomes Percentage, "V" becomes
    ''' Value, and an unrecognised code such as "X" becomes an empty string.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim cDesc As String = ""
            If Not UserGetFormattedValue("PupilConsent6ServiceType_MultiActivityDiscountType", cDesc) Then
                ' A missing code returns an empty string before the Select is reached.
                If PupilConsent6ServiceType_MultiActivityDiscountType Is Nothing Then Return ""
                Select Case PupilConsent6ServiceType_MultiActivityDiscountType
                    Case "N"
                        Return "None"
                    Case "P"
                        Return "Percentage"
                    Case "V"
                        Return "Value"
                    Case Else
                        Return ""
                End Select

            End If
            ' This line is reached only when the hook returned True, so callers see the hook's
            ' text from cDesc and the N/P/V mapping is skipped.
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_MultiActivityDiscountType", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountType_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_MultiActivityDiscountType")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.VMState.Edit
                                ' An empty or missing code hides the discount-type field in Edit
                                ' mode; the = comparison treats Nothing as "" here as well.
                                If PupilConsent6ServiceType_MultiActivityDiscountType = "" Then Return False Else Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' The three option-level properties use separate keys ending in _None, _Percentage and _Value,
    ''' so the hook can hide a single choice of discount type. Unlike the field-level property, they
    ''' never consult ViewMode, so Notspecified always shows the option.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountType_None_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_MultiActivityDiscountType_None")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Return True
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
            Get

                ' Same hook-only rule as the None option, keyed on the Percentage choice; a hook
                ' answer of Hide removes just this option.
                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_MultiActivityDiscountType_Percentage")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Return True
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
            Get

                ' Keyed on the Value choice; with no hook answer the option is shown in every view
                ' mode.
                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_MultiActivityDiscountType_Value")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Return True
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Single-valued discount amount read from the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountValue As Single
            Get
                ' Design mode returns 1, a non-zero value, so the Edit-mode zero check keeps the
                ' field visible in a designer preview.
                If Bootstrapper.IsDesignMode Then Return 1
                ' If() supplies 0.0F when the null-conditional read yields Nothing, so a missing
                ' lookup shows as 0 rather than as an empty value.
                Return If(PupilConsent6ServiceType_ServiceTypeLK?.MultiActivityDiscountValue, 0.0F)
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim cDesc As String = ""
            If Not UserGetFormattedValue("PupilConsent6ServiceType_MultiActivityDiscountValue", cDesc) Then
                ' With no hook override, the Single is formatted with "{0}" under the current
                ' culture and no number format. For example, 2.5 appears as 2.5 or 2,5 depending
                ' on the culture's decimal separator, and 0 appears as 0.
                Return String.Format("{0}", PupilConsent6ServiceType_MultiActivityDiscountValue)
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_MultiActivityDiscountValue", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountValue_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_MultiActivityDiscountValue")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.VMState.Edit
                                ' Zero counts as empty in Edit mode. Through the 0.0F fallback
                                ' above, this also hides the field when no lookup is loaded, while
                                ' 0.5 or any other non-zero amount keeps it shown.
                                If PupilConsent6ServiceType_MultiActivityDiscountValue = 0 Then Return False Else Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Adult discount amount returned as read from the lookup, without the explicit 0.0F fallback
    ''' used for MultiActivityDiscountValue; design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityAdultDiscount As Single
            Get
                If Bootstrapper.IsDesignMode Then Return 1
                Return PupilConsent6ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim cDesc As String = ""
            If Not UserGetFormattedValue("PupilConsent6ServiceType_MultiActivityAdultDiscount", cDesc) Then
                ' Uses the same culture-dependent "{0}" formatting as the discount value. Only
                ' when UserGetFormattedValue reports True is the hook's cDesc used instead.
                Return String.Format("{0}", PupilConsent6ServiceType_MultiActivityAdultDiscount)
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_MultiActivityAdultDiscount", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityAdultDiscount_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_MultiActivityAdultDiscount")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.VMState.Edit
                                ' The Single is compared with the integer literal 0, which VB
                                ' widens, so only an exact zero hides the field; 0.01 still shows
                                ' it.
                                If PupilConsent6ServiceType_MultiActivityAdultDiscount = 0 Then Return False Else Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Integer count from the lookup. Design mode returns 1 so the zero check keeps the field
    ''' visible in a preview.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountMaxNo As Integer
            Get
                If Bootstrapper.IsDesignMode Then Return 1
                Return PupilConsent6ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_MultiActivityDiscountMaxNo", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_MultiActivityDiscountMaxNo")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.VMState.Edit
                                ' In Edit mode, a count of 0 hides the field. Any other value,
                                ' including a negative one, shows it, because the test is equality
                                ' with 0 only.
                                If PupilConsent6ServiceType_MultiActivityDiscountMaxNo = 0 Then Return False Else Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' One of several email-sending flags passed through from the lookup, each forced to False in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property PupilConsent6ServiceType_SendWithdrawalEmail As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False
                Return PupilConsent6ServiceType_ServiceTypeLK?.SendWithdrawalEmail
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_SendWithdrawalEmail", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_SendWithdrawalEmail_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_SendWithdrawalEmail")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' Content is not checked; in Edit mode an unchecked flag stays visible so
                        ' it can be switched on.
                        Select Case Me.ViewMode
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Transfer-email flag, read through the same null-conditional lookup access as the other
    ''' flags.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property PupilConsent6ServiceType_SendTransferEmail As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False
                Return PupilConsent6ServiceType_ServiceTypeLK?.SendTransferEmail
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_SendTransferEmail_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_SendTransferEmail", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_SendTransferEmail_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_SendTransferEmail")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' With Notspecified, every view mode reaches the single Case Else and
                        ' shows the flag.
                        Select Case Me.ViewMode
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Next-lesson email flag; design mode returns False before the lookup is consulted.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property PupilConsent6ServiceType_SendNextLessonEmail As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False
                Return PupilConsent6ServiceType_ServiceTypeLK?.SendNextLessonEmail
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_SendNextLessonEmail", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_SendNextLessonEmail_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_SendNextLessonEmail")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' Only a Hide answer from the hook can remove this flag from the screen.
                        Select Case Me.ViewMode
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Flag combining withdrawal and transfer notices to the teacher, passed through unchanged.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property PupilConsent6ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False
                Return PupilConsent6ServiceType_ServiceTypeLK?.SendWithdrawalAndTransferToTeacherEmail
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_SendWithdrawalAndTransferToTeacherEmail", cDesc) Then
                ' The long column name is passed whole as the language key, with its spaced
                ' English wording as the second argument.
                cDesc = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' Follows the Boolean visibility rule: Notspecified always shows it,
                        ' whatever the view mode.
                        Select Case Me.ViewMode
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Resource-assigned email flag from the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property PupilConsent6ServiceType_SendResourceAssignedEmail As Boolean
            Get
                If Bootstrapper.IsDesignMode Then Return False
                Return PupilConsent6ServiceType_ServiceTypeLK?.SendResourceAssignedEmail
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_SendResourceAssignedEmail", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_SendResourceAssignedEmail_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_SendResourceAssignedEmail")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' As with the other flags, the inner Select never inspects the value.
                        Select Case Me.ViewMode
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Guid? reference read from the lookup. In design mode it gets a parsed GUID literal, so a
    ''' preview treats it as set.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property PupilConsent6ServiceType_ResourceServiceType As Guid?
            Get
                If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return PupilConsent6ServiceType_ServiceTypeLK?.ResourceServiceType
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_ResourceServiceType_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_ResourceServiceType", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ResourceServiceType_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_ResourceServiceType")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.VMState.Edit
                                ' Edit-mode visibility tests Is Nothing, so the field disappears
                                ' only when the lookup has no resource service type or no lookup
                                ' is loaded.
                                If PupilConsent6ServiceType_ResourceServiceType Is Nothing Then Return False Else Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Long text field with a MaxLength of 4000 recorded in the attribute. The getter returns the
    ''' lookup's text unchanged.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent6ServiceType_AssignmentInfo As String
            Get
                ' The placeholder is non-empty, so in design mode the field passes the Edit-mode
                ' emptiness test.
                If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
                Return PupilConsent6ServiceType_ServiceTypeLK?.AssignmentInfo
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_AssignmentInfo_Label As String
        Get
            Dim cDesc As String = ""
            If Not UserGetLabelDsc("PupilConsent6ServiceType_AssignmentInfo", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return cDesc
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_AssignmentInfo_Visible As Boolean
            Get

                Dim UserCodeCheckVisibility = Me.UserCodeCheckVisibility("PupilConsent6ServiceType_AssignmentInfo")
                Select Case UserCodeCheckVisibility
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case TortenixCoreEnums.VMState.Edit
                                ' The emptiness test is a plain = "" comparison, so
                                ' whitespace-only text counts as filled and keeps the field
                                ' visible in Edit mode.
                                If PupilConsent6ServiceType_AssignmentInfo = "" Then Return False Else Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select


            End Get
        End Property
    ''' <summary>
    ''' Second long text field, with the same 4000 MaxLength and design-mode placeholder as
    ''' AssignmentInfo.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent6ServiceType_ApplicationText As String
            Get
                If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"
                Return PupilConsent6ServiceType_ServiceTypeLK?.ApplicationText
            End Get
        End Property
    Public ReadOnly Property PupilConsent6ServiceType_ApplicationText_Label As String
        Get
            Dim cDesc As String = ""
            ' The caption for the application text follows the same hook-then-language lookup as
            ' every other label in the class.
            If Not UserGetLabelDsc("PupilConsent6ServiceType_ApplicationText", cDesc) Then
                cDesc = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return cDesc
        End Get
    End Property
End Class
