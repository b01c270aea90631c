' Supplies read-only values, captions and show/hide flags for service-type fields shown alongside
' a remission, as one part of a partial view model. Each value getter reads the matching member of
' ServiceType_ServiceTypeLK through a null-conditional access, so a missing lookup yields Nothing,
' False or 0 instead of an exception. In design mode (Bootstrapper.IsDesignMode) each value getter
' returns a fixed sample before touching the lookup. Label getters try a user-supplied caption
' first and otherwise fall back to a localized string. Visible getters ask a user-code rule first
' and only then apply a default based on ViewMode and on whether the value is empty. Nothing is
' cached and no call order is needed, because every getter recomputes from the shared lookup,
' ViewMode and design-mode flag on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RemissionViewModel

#Region "ServiceType_DelegateType3"
    ''' <summary>
    ''' Caption for the DelegateType3 field. The user-level caption lookup is tried first, and only
    ''' when it reports False is the localized text used. The language key drops the "ServiceType_"
    ''' prefix, so any other field whose key is "DelegateType3" shares the same translation.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Label() As String
        Get
            ' Starts empty so a defined string exists whichever branch runs. If the override call
            ' reports success, whatever text holds afterwards is returned unchanged.
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_DelegateType3", text) = False Then
                ' The second argument is the English fallback passed to the language lookup for
                ' use when no translation exists for the key.
                text = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If

            Return text
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the DelegateType3 field is shown. Checks run in this order: an explicit
    ''' user-code Hide or Show rule wins, Notspecified defers to the view-mode default, and any
    ''' other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible() As Boolean
        Get
            ' Each call to this getter runs the user-code rule again, so a change in that rule
            ' takes effect at the next read without any notification from this class.
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Only this branch looks at the data. For example, with no rule and ViewMode =
                ' EditMode, an empty DelegateType3 returns False, while "X" returns True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Visual Basic, comparing Nothing with "" using = is True, so an unset
                        ' lookup hides the field in edit mode just as an empty string does. Every
                        ' view mode other than EditMode shows the field even when it is blank.
                        Case TortenixCoreEnums.ViewModeEnum.EditMode : Return If(ServiceType_DelegateType3 = "", False, True)
                        Case Else : Return True
                    End Select
                ' Catches any enum value other than Hide, Show or Notspecified and treats it as
                ' hidden.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_DelegateType4"
    ''' <summary>
    ''' The attribute links the property to the DelegateType4 column of tblServiceType with a
    ''' 50-character limit. The getter itself does not enforce that limit.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4() As String
        Get
            ' Designers instantiate the view model without loaded data, so a visible placeholder
            ' string is returned before the lookup is touched.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DelegateType4 Value)"
            End If
            ' Yields Nothing when ServiceType_ServiceTypeLK is not set. Callers must therefore
            ' handle a null string, which the Visible check below does through the = ""
            ' comparison.
            Return Me.ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property
    ''' <summary>
    ''' Caption built the same way as the other labels, keyed "ServiceType_DelegateType4" for the
    ''' override and "DelegateType4" for the localized text.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_DelegateType4", text) = False Then
                text = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If

            Return text
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows the same precedence as DelegateType3. The EditMode default reads
    ''' ServiceType_DelegateType4, so in design mode the placeholder is non-empty and the field
    ''' shows.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For example, Nothing or "" returns False here, and any non-empty code
                        ' returns True.
                        Case TortenixCoreEnums.ViewModeEnum.EditMode : Return If(ServiceType_DelegateType4 = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_ShowInCatalog"
    ''' <summary>
    ''' Boolean column ShowInCatalog of tblServiceType. No length applies, so the attribute carries
    ''' no MaxLength.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Returning Nothing from a Boolean property gives the Boolean default, so the
                ' design-time sample is False.
                Return Nothing
            End If
            ' The null-conditional access produces a Boolean? that is Nothing when the lookup is
            ' missing. If(..., False) collapses that to False, so an absent lookup and a stored
            ' False look the same to callers.
            Return If(Me.ServiceType_ServiceTypeLK?.ShowInCatalog, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowInCatalog_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_ShowInCatalog", text) = False Then
                text = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If

            Return text
        End Get
    End Property
    ''' <summary>
    ''' Boolean fields never use the emptiness test. False counts as a real answer, so the field is
    ''' not hidden in edit mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only a Case Else, so every view mode, EditMode
                    ' included, returns True when no user rule applies.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_NoteOfInterestArea"
    ''' <summary>
    ''' Nullable Guid reference to a note-of-interest area record. Because the type is nullable,
    ''' absence can be told apart from a value.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' A fixed Guid is parsed so the design-time value HasValue, which makes the field
                ' visible in the designer's edit-mode preview.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Stays Nothing when either the lookup or its NoteOfInterestArea is unset. No fallback
            ' is applied, unlike the Boolean and numeric fields.
            Return Me.ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup for the note-of-interest area. The override key keeps the "ServiceType_"
    ''' prefix, while the language key does not.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_NoteOfInterestArea", text) = False Then
                text = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For a Guid?, "empty" means no value. In edit mode the field appears only
                        ' when a Guid is set, whatever that Guid is.
                        Case TortenixCoreEnums.ViewModeEnum.EditMode : Return If(ServiceType_NoteOfInterestArea.HasValue, True, False)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_RequestAdditionalContactsIfAdult"
    ''' <summary>
    ''' Boolean column RequestAdditionalContactsIfAdult. It follows the same design-mode and
    ''' null-fallback rules as ShowInCatalog.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time sample is False, the Boolean default.
                Return Nothing
            End If
            ' A missing lookup reads as False.
            Return If(Me.ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", text) = False Then
                text = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If

            Return text
        End Get
    End Property
    ''' <summary>
    ''' Like the other Boolean fields, this one is shown in every view mode unless a user rule hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_MultiActivityDiscountType"
    ''' <summary>
    ''' One-character code column. The formatted property below recognizes "N", "P" and "V".
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' "N" is the design-time sample, so the designer shows "None" through the
                ' formatted property.
                Return "N"
            End If
            ' Returns the raw code, or Nothing without a lookup. No translation happens here.
            Return Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountType
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter code into display text, so this is the property to bind for reading,
    ''' while the raw code is kept for logic.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted() As String
        Get
            Dim text As String = ""

            ' A user-supplied formatter takes priority. Only when it reports False does the
            ' built-in mapping below run.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountType", text) = False Then
                ' A missing code becomes an empty display string, not an exception.
                If ServiceType_MultiActivityDiscountType Is Nothing Then
                    text = ""
                Else
                    ' Matching is exact and case-sensitive under the default Option Compare
                    ' Binary. For example, "P" gives "Percentage", but "p" falls to Case Else.
                    Select Case ServiceType_MultiActivityDiscountType
                        Case "N" : text = "None"
                        Case "P" : text = "Percentage"
                        Case "V" : text = "Value"
                        ' Any unrecognized code also shows as blank, so new codes need an added
                        ' Case to become visible text.
                        Case Else : text = ""
                    End Select
                End If
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_MultiActivityDiscountType", text) = False Then
                text = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The check tests the raw code, not its display text. "N" ("None") is
                        ' non-empty, so a type explicitly set to None is still shown in edit mode,
                        ' and only a missing code hides it.
                        Case TortenixCoreEnums.ViewModeEnum.EditMode : Return If(ServiceType_MultiActivityDiscountType = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the "None" choice of the discount-type selector, under its own user-code key.
    ''' This lets each option be hidden separately from the field as a whole.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule the option is always offered. Neither view mode nor the
                    ' current value affects it.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Controls the "Percentage" option and defaults to shown, independent of the other two
    ''' options.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Controls the "Value" option. A rule that hides all three options still leaves the field
    ''' itself visible, since that is decided by the field's own Visible property.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_MultiActivityDiscountValue"
    ''' <summary>
    ''' Single-precision discount amount. The code does not say whether it is a percentage or a
    ''' fixed value; the discount type above indicates which.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue() As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CSng keeps the sample typed as Single. The designer therefore shows 1, and the
                ' field counts as visible because it is non-zero.
                Return CSng(1)
            End If
            ' A missing lookup yields 0 through the If fallback. That makes "no service type"
            ' indistinguishable from a real zero discount.
            Return If(Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountValue, 0)
        End Get
    End Property
    ''' <summary>
    ''' Display text for the discount value, with a user formatter tried first.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted() As String
        Get
            Dim text As String = ""

            If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", text) = False Then
                ' String interpolation uses Single's default ToString under the current culture.
                ' For example, 12.5 shows as "12.5", or "12,5" under a comma-decimal culture, and
                ' no percent sign or currency is added.
                text = $"{ServiceType_MultiActivityDiscountValue}"
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", text) = False Then
                text = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A stored 0 and a missing lookup both hide the field in edit mode. Any
                        ' non-zero value, including a negative one, shows it.
                        Case TortenixCoreEnums.ViewModeEnum.EditMode : Return If(ServiceType_MultiActivityDiscountValue = 0, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_MultiActivityAdultDiscount"
    ''' <summary>
    ''' Adult discount figure, stored as a Single with the same fallback and design-time sample as
    ''' MultiActivityDiscountValue.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount() As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CSng(1)
            End If
            ' Falls back to 0 when the lookup is missing.
            Return If(Me.ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount, 0)
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted() As String
        Get
            Dim text As String = ""

            ' User formatting wins. Otherwise the default culture-dependent Single text is used,
            ' for example 5 becomes "5".
            If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", text) = False Then
                text = $"{ServiceType_MultiActivityAdultDiscount}"
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", text) = False Then
                text = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in edit mode when the figure is exactly 0.
                        Case TortenixCoreEnums.ViewModeEnum.EditMode : Return If(ServiceType_MultiActivityAdultDiscount = 0, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_MultiActivityDiscountMaxNo"
    ''' <summary>
    ''' Integer column. The code does not define whether a count of 0 means no limit or no discount.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            ' A missing lookup reads as 0, which in edit mode also hides the field below.
            Return If(Me.ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo, 0)
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", text) = False Then
                text = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For example, MaxNo = 3 shows the field in edit mode and MaxNo = 0 hides
                        ' it. Outside edit mode both are shown.
                        Case TortenixCoreEnums.ViewModeEnum.EditMode : Return If(ServiceType_MultiActivityDiscountMaxNo = 0, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_SendWithdrawalEmail"
    ''' <summary>
    ''' Boolean flag read from SendWithdrawalEmail. The design-time value is False and a missing
    ''' lookup also reads as False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' The If fallback turns an absent lookup into False, so callers never receive Nothing.
            Return If(Me.ServiceType_ServiceTypeLK?.SendWithdrawalEmail, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", text) = False Then
                text = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If

            Return text
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless a user rule says otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_SendTransferEmail"
    ''' <summary>
    ''' Boolean flag for SendTransferEmail, with the same False defaults as the other email flags.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' False when the lookup is missing.
            Return If(Me.ServiceType_ServiceTypeLK?.SendTransferEmail, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendTransferEmail_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_SendTransferEmail", text) = False Then
                text = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If

            Return text
        End Get
    End Property
    ''' <summary>
    ''' Like the other flags, visibility ignores the current value, so an unchecked flag stays on
    ''' screen in edit mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_SendNextLessonEmail"
    ''' <summary>
    ''' Boolean flag for SendNextLessonEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' False when the lookup is missing.
            Return If(Me.ServiceType_ServiceTypeLK?.SendNextLessonEmail, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", text) = False Then
                text = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If

            Return text
        End Get
    End Property
    ''' <summary>
    ''' Visible unless a user rule hides it. ViewMode makes no difference here.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_SendWithdrawalAndTransferToTeacherEmail"
    ''' <summary>
    ''' Boolean flag combining the withdrawal and transfer cases. It is read independently of
    ''' SendWithdrawalEmail and SendTransferEmail, with no logic linking them here.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' False when the lookup is missing.
            Return If(Me.ServiceType_ServiceTypeLK?.SendWithdrawalAndTransferToTeacherEmail, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", text) = False Then
                ' The language key is the column name without the prefix, and the English fallback
                ' spells it out with spaces.
                text = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If

            Return text
        End Get
    End Property
    ''' <summary>
    ''' Always visible without a user rule, like the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_SendResourceAssignedEmail"
    ''' <summary>
    ''' Boolean flag for SendResourceAssignedEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If
            ' False when the lookup is missing.
            Return If(Me.ServiceType_ServiceTypeLK?.SendResourceAssignedEmail, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", text) = False Then
                text = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If

            Return text
        End Get
    End Property
    ''' <summary>
    ''' The same precedence as the other Boolean fields: an explicit rule first, then shown by
    ''' default.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_ResourceServiceType"
    ''' <summary>
    ''' Nullable Guid referring to another service-type record. It is exposed only as the raw Guid,
    ''' without resolving it to a name.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Gives a design-time value that HasValue, so the designer shows the field.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the lookup or the reference is unset.
            Return Me.ServiceType_ServiceTypeLK?.ResourceServiceType
        End Get
    End Property
    Public ReadOnly Property ServiceType_ResourceServiceType_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_ResourceServiceType", text) = False Then
                text = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In edit mode the field shows only when a reference is set. Other modes
                        ' show it even when empty.
                        Case TortenixCoreEnums.ViewModeEnum.EditMode : Return If(ServiceType_ResourceServiceType.HasValue, True, False)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_AssignmentInfo"
    ''' <summary>
    ''' Long text column with a 4000-character limit declared in the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AssignmentInfo Value)"
            End If
            ' May be Nothing. The edit-mode check below treats Nothing the same as "".
            Return Me.ServiceType_ServiceTypeLK?.AssignmentInfo
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_AssignmentInfo", text) = False Then
                text = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For example, "" hides the field in edit mode and any non-empty text,
                        ' even one space, shows it.
                        Case TortenixCoreEnums.ViewModeEnum.EditMode : Return If(ServiceType_AssignmentInfo = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_ApplicationText"
    ''' <summary>
    ''' Long text column with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ApplicationText Value)"
            End If
            ' Nothing without a lookup.
            Return Me.ServiceType_ServiceTypeLK?.ApplicationText
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_ApplicationText", text) = False Then
                text = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The same empty-hides rule applies in edit mode.
                        Case TortenixCoreEnums.ViewModeEnum.EditMode : Return If(ServiceType_ApplicationText = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_AcceptedText"
    ''' <summary>
    ''' Long text column with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AcceptedText Value)"
            End If
            ' Nothing without a lookup.
            Return Me.ServiceType_ServiceTypeLK?.AcceptedText
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_AcceptedText", text) = False Then
                text = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If

            Return text
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in edit mode when the text is empty or Nothing.
                        Case TortenixCoreEnums.ViewModeEnum.EditMode : Return If(ServiceType_AcceptedText = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType_OfferAcceptanceInfo"
    ''' <summary>
    ''' Long text column with a 4000-character limit. This region exposes only a value and a
    ''' caption.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Placeholder shown only in design mode.
                Return "(OfferAcceptanceInfo Value)"
            End If
            ' Nothing without a lookup.
            Return Me.ServiceType_ServiceTypeLK?.OfferAcceptanceInfo
        End Get
    End Property
    ''' <summary>
    ''' Caption for the offer acceptance info, with the user override first and the localized
    ''' "OfferAcceptanceInfo" text second.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label() As String
        Get
            Dim text As String = ""

            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", text) = False Then
                text = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If

            Return text
        End Get
    End Property
#End Region

End Class
